#Region "Imports Statements"
Imports System.IO
Imports System.Xml
Imports Janus.Windows.GridEX
#End Region

''' <summary>
''' The saved layouts of a screen's grid that frmGridTemplateSettings saves and deletes. A layout is
''' a file in GridLayouts beside the program, named GroupID_GridName_FormName for the user group's
''' default layout and GroupID_GridName_FormName$TemplateID for the layout of a report template
''' (tblReportTemplateMain.TEMPLATE_MAIN_ID). The file holds the grid's columns (key, caption,
''' data member, width, visibility and position) as a grid layout.
''' </summary>
Public Module ModGridTemplates

    ''' <summary>The layout file of the grid on the screen for the signed-in user's group.</summary>
    Private Function GridTemplateFile(ByVal strGridName As String, ByVal strFormName As String, ByVal strTemplateID As String) As String
        Dim strFile As String = gObjUserInfo.GroupInfo.GroupID & "_" & strGridName & "_" & strFormName
        If strTemplateID <> "" Then strFile &= "$" & strTemplateID
        Return Path.Combine(Path.Combine(Application.StartupPath, "GridLayouts"), strFile)
    End Function

    ''' <summary>
    ''' Saves the grid's column layout as the group's default (strTemplateID empty) or as the layout
    ''' of the template strTemplateID.
    ''' </summary>
    Public Sub saveGridTemplatete(ByVal objGrid As GridEX, ByVal strFormName As String, ByVal strTemplateID As String)
        Try
            Dim strFile As String = GridTemplateFile(objGrid.Name, strFormName, strTemplateID)
            Directory.CreateDirectory(Path.GetDirectoryName(strFile))

            Dim objSettings As New XmlWriterSettings
            objSettings.Indent = True
            Using objWriter As XmlWriter = XmlWriter.Create(strFile, objSettings)
                objWriter.WriteStartElement("GridEXLayoutData")
                objWriter.WriteStartElement("RootTable")
                objWriter.WriteStartElement("Columns")
                objWriter.WriteAttributeString("Collection", "true")
                Dim intIndex As Integer = 0
                For Each objColumn As GridEXColumn In objGrid.RootTable.Columns
                    objWriter.WriteStartElement("Column" & intIndex)
                    objWriter.WriteAttributeString("ID", objColumn.Key)
                    objWriter.WriteElementString("Caption", objColumn.Caption)
                    objWriter.WriteElementString("DataMember", objColumn.DataMember)
                    objWriter.WriteElementString("Key", objColumn.Key)
                    objWriter.WriteElementString("Width", objColumn.Width.ToString)
                    objWriter.WriteElementString("Visible", objColumn.Visible.ToString)
                    objWriter.WriteElementString("Position", intIndex.ToString)
                    objWriter.WriteEndElement()
                    intIndex += 1
                Next
                objWriter.WriteEndElement()
                objWriter.WriteEndElement()
                objWriter.WriteEndElement()
            End Using
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>Deletes every saved layout (default and templates) of the grid on the screen for the group.</summary>
    Public Sub deleteGridTemplates(ByVal strGridName As String, ByVal strFormName As String)
        Try
            Dim strDefault As String = GridTemplateFile(strGridName, strFormName, "")
            If Not Directory.Exists(Path.GetDirectoryName(strDefault)) Then Exit Sub
            If File.Exists(strDefault) Then File.Delete(strDefault)
            For Each strFile As String In Directory.GetFiles(Path.GetDirectoryName(strDefault), Path.GetFileName(strDefault) & "$*")
                File.Delete(strFile)
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the group's default layout of the grid (strTemplateID empty) or that template's
    ''' layout. blnShowMessage tells the user when it is done.
    ''' </summary>
    Public Sub deleteDefault(ByVal strGridName As String, ByVal strFormName As String, ByVal strTemplateID As String, ByVal blnShowMessage As Boolean)
        Try
            Dim strFile As String = GridTemplateFile(strGridName, strFormName, strTemplateID)
            If File.Exists(strFile) Then File.Delete(strFile)
            If blnShowMessage Then ShowInformationMessage(GetMessageString("gMSGSpecificTemplatesDeleted"))
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>Deletes the layouts of the templates whose IDs are in the comma separated strTemplateIDs.</summary>
    Public Sub deleteSpecific(ByVal strGridName As String, ByVal strFormName As String, ByVal strTemplateIDs As String)
        Try
            For Each strID As String In strTemplateIDs.Split(","c)
                If strID.Trim <> "" Then deleteDefault(strGridName, strFormName, strID.Trim, False)
            Next
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

End Module
