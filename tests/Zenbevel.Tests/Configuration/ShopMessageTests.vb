Imports DAL
Imports Model

' Shop messages (frmShopMessages) and the login messages the main window shows from them
' (frmShowLoginMessages): the head office is -1, a message stays unread until its status is set.
Public Class ShopMessageTests

    ''' <summary>
    ''' Builds a message stamped with the database server's date and time, so the one-day filter
    ''' below is judged against the same clock; each test builds a fresh one for both the add and
    ''' the update.
    ''' </summary>
    Private Function Message(ByVal strFrom As String, ByVal strTo As String, ByVal strShops As String, ByVal strText As String) As ShopMessage
        Dim objMessage As New ShopMessage
        objMessage.ShopIDs = strShops
        objMessage.MessageDate = CBOCollectionDAL.GetServerDateTime()
        objMessage.MessageFrom = strFrom
        objMessage.MessageTo = strTo
        objMessage.MessageContext = strText
        Logged(objMessage.ActivityLog, "Shop Messages")
        Return objMessage
    End Function

    <Fact>
    Public Sub HeadOfficeMessageShowsAtTheShopUntilRead()
        Dim strText As String = Unique("Stock count tonight ")
        ' Head office (-1) writes to shop 2, and the check for shop 2 returns one text that holds
        ' both the message and its sender label.
        Assert.True(New ShopMessages().AddRcords(Message("-1", "2", "2", strText)))
        Assert.Contains(strText, New ShopMessages().funCheckHOShopMessages(2))
        Assert.Contains("From Head Office", New ShopMessages().funCheckHOShopMessages(2))

        Dim objFilter As New ShopMessage
        objFilter.ShopIDs = "2"
        ' Yesterday to tomorrow brackets the server's date, so only unread shop-2 rows from around
        ' today are read; Select then takes the first row with the exact text.
        objFilter.FromDate = Date.Today.AddDays(-1)
        objFilter.ToDate = Date.Today.AddDays(1)
        objFilter.MessageStatus = Utility.EnumShopMessageStatus.UnRead
        Dim drMessage As DataRow = New ShopMessages().GetRecords(objFilter).Select("message_content = '" & strText & "'")(0)

        Dim objRead As ShopMessage = Message("-1", "2", "2", strText)
        ' The update carries the found Message_id, and after it the check for shop 2 must no
        ' longer include the text.
        objRead.MessageID = CInt(drMessage("Message_id"))
        Assert.True(New ShopMessages().UpdateRcords(objRead))
        Assert.DoesNotContain(strText, New ShopMessages().funCheckHOShopMessages(2))
    End Sub

    <Fact>
    Public Sub ShopMessageReachesHeadOffice()
        Dim strText As String = Unique("Need more stock ")
        Assert.True(New ShopMessages().AddRcords(Message("2", "-1", "2", strText)))
        ' A user without a shop (shop 0) reads the head office's messages.
        Dim strMessages As String = New ShopMessages().funCheckHOShopMessages(0)
        Assert.Contains(strText, strMessages)
        Assert.Contains("From Main Shop", strMessages)
    End Sub

End Class
