' Converts a delimited text file into a two-column file that holds a chosen code column and a
' chosen quantity column. The user browses to a .txt file, picks Comma or Tab as the separator,
' and picks the two column indexes. Save then splits each input line and writes "code,quantity"
' lines to a file in the same folder. That file is named from the source's text before its first
' dot plus "_M.txt". Ctrl+S and Ctrl+X reach Save and Exit from the keyboard, and the
' record-navigation buttons are disabled on load.
Imports Utility
Imports System.IO
Imports System.Text
Public Class frmFileConvertor
    Implements IGeneral

    ''' <summary>
    ''' TextBox1 is set only when the dialog returns OK. Save reads the path from
    ''' OpenFileDialog1.FileName and uses the textbox only to check that a file was chosen.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try

            OpenFileDialog1.Filter = "Text|*.txt"
            OpenFileDialog1.Title = "Add File"
            Dim res As DialogResult = OpenFileDialog1.ShowDialog()
            If res = Windows.Forms.DialogResult.OK Then
                TextBox1.Text = OpenFileDialog1.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    Private Sub frmFileConvertor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S runs Save only while btnSave is enabled, and disables the button for the duration
        ' of the call. Ctrl+X reuses the Exit click handler.
        If e.Control And e.KeyCode = Keys.S Then
            If btnSave.Enabled Then
                btnSave.Enabled = False
                Me.Save()
                btnSave.Enabled = True
            End If
        ElseIf e.Control And e.KeyCode = Keys.X Then
            If btnExit.Enabled Then
                Dim arg As New System.EventArgs
                btnExit_Click(btnExit, arg)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only Browse, Save and Exit stay usable, because the conversion works on a file rather than
    ''' on records.
    ''' </summary>
    Private Sub frmFileConverter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        btnFirst.Enabled = False
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        btnLast.Enabled = False
        btnNew.Enabled = False
        btnUpdate.Enabled = False
        btnDelete.Enabled = False
        btnCancel.Enabled = False
        btnBrowse.Focus()
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Of the IGeneral members, only Save has a body. The empty Functions return False.
    ''' </summary>
    Public Sub ApplyGridSettings(Optional ByVal Condition As String = "") Implements IGeneral.ApplyGridSettings

    End Sub

    Public Sub ApplySecurity(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.ApplySecurity

    End Sub

    Public Function Delete(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Delete

    End Function

    Public Sub FillCombos(Optional ByVal Condition As String = "") Implements IGeneral.FillCombos

    End Sub

    Public Sub FillModel(Optional ByVal Condition As String = "") Implements IGeneral.FillModel

    End Sub

    Public Sub GetAllRecords(Optional ByVal Condition As String = "") Implements IGeneral.GetAllRecords

    End Sub

    Public Function IsValidate(Optional ByVal Mode As Utility.EnumDataMode = EnumDataMode.View, Optional ByVal Condition As String = "") As Boolean Implements IGeneral.IsValidate

    End Function

    Public Sub ReSetControls(Optional ByVal Condition As String = "") Implements IGeneral.ReSetControls

    End Sub


    Public Function Save(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Save
        Dim Saperater As Char
        Dim filepath As String
        Dim objStreamReader As StreamReader = Nothing
        Try
            Dim data As New StringBuilder
            Dim js As String
            Dim fs As FileStream
            Dim prevstring As String
            Dim thestr As String
            Dim filename As String
            filepath = Me.OpenFileDialog1.FileName
            ' Each validation failure shows a message, focuses the offending control, and leaves
            ' with the default result False without touching any file.
            If TextBox1.Text = "" Then
                ShowInformationMessage(GetMessageString("gMsgBrowsevalidation"))
                btnBrowse.Focus()
                Exit Function
            End If
            If (cbxSeparater.SelectedItem = "Comma") Then
                Saperater = ","c
            ElseIf (cbxSeparater.SelectedItem = "Tab") Then
                Saperater = CChar(vbTab)
            Else
                ShowInformationMessage(GetMessageString("gMsgTabvalidation"))
                cbxSeparater.Focus()
                Exit Function
            End If
            If cbxQuantity.SelectedItem = "" Then
                ShowInformationMessage(GetMessageString("gMsgQtyvalidation"))
                cbxQuantity.Focus()
                Exit Function
            End If
            If cbxCode.SelectedItem = "" Then
                ShowInformationMessage(GetMessageString("gMsgCodevalidation"))
                cbxCode.Focus()
                Exit Function
            End If

            ' The selected items are converted to zero-based column indexes. For example, with
            ' Code 0 and Quantity 2, the line "A1,x,5" produces "A1,5".
            Dim Qtyindex As Integer = cbxQuantity.SelectedItem
            Dim Codeindex As Integer = cbxCode.SelectedItem
            objStreamReader = File.OpenText(filepath)

            thestr = objStreamReader.ReadLine()
            While (thestr IsNot Nothing)
                Dim strArr() As String = thestr.Split(Saperater)
                ' A line that does not split into at least two fields aborts the whole conversion
                ' before anything is written. A blank line also yields one field and aborts it. An
                ' index past the line's field count raises IndexOutOfRangeException, which is
                ' handled below as "Invalid index".
                If strArr.Length > 1 Then
                    data.Append(strArr(Codeindex))
                    data.Append(",")
                    data.AppendLine(strArr(Qtyindex))
                Else
                    ShowErrorMessage("Not a valid separater.")
                    cbxSeparater.Focus()
                    objStreamReader.Close()
                    Exit Function
                End If

                thestr = objStreamReader.ReadLine()
            End While
            objStreamReader.Close()
            ' Builds the output name from the source path. For example, C:\d\items.v1.txt gives
            ' items.v1.txt, then items, then C:\d\items_M.txt. A file name without a dot makes
            ' IndexOf return -1, so Substring throws and the general handler reports it.
            filename = filepath.Substring(filepath.LastIndexOf("\"c) + 1)
            prevstring = filename.Substring(0, filename.IndexOf("."))
            js = prevstring & "_M.txt"

            filepath = filepath.Replace(filename, js)


            fs = Nothing
            ' Creates the file if it is missing. The StreamWriter below opens the path for
            ' overwrite, so any earlier content is replaced.
            If Not File.Exists(filepath) Then
                fs = File.Create(filepath)
                fs.Flush()
                fs.Close()
            End If

            Dim stwriter As StreamWriter = New StreamWriter(filepath)
            stwriter.Write(data)
            stwriter.Flush()
            stwriter.Close()
            ShowInformationMessage(GetMessageString("gMsgSave") & filepath)
            ' Clears the inputs only after a successful write, so a failed run keeps the user's
            ' selections for another try.
            TextBox1.Text = ""
            cbxQuantity.Text = ""
            cbxCode.Text = ""
            cbxSeparater.Text = ""
        Catch ex As IndexOutOfRangeException
            ShowErrorMessage("Invalid index")
        Catch ex As Exception
            ShowErrorMessage(ex.Message.ToString)
        Finally
            ' Closes the reader on every exit path. Closing a StreamReader that was already closed
            ' in the loop or after it is allowed.
            If objStreamReader IsNot Nothing Then objStreamReader.Close()
        End Try
    End Function

    Public Sub SetButtonImages() Implements IGeneral.SetButtonImages

    End Sub

    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting

    End Sub

    Public Sub SetNavigationButtons(ByVal Mode As Utility.EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons

    End Sub

    Public Function Update(Optional ByVal Condition As String = "") As Boolean Implements IGeneral.Update

    End Function

End Class
