Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports FXClientUDLL
Imports Xunit

''' <summary>Messages, news, password change and log out.</summary>
Public Class MessageTests

    ''' <summary>
    ''' Builds the expected list lines straight from the client's message table, compares them with
    ''' the list that Button4 opens, opens one private message, reopens the list, and then checks
    ''' that a second user's private messages never appear among demo's lines.
    ''' </summary>
    <Fact>
    Public Sub MyListShowsDemosMessagesAndATitleOpensTheMessage()
        Using w As New World
            w.Login()
            ' m holds the message table's field descriptors, and each Alias is the column name
            ' used to read rows of MessageDTI.
            Dim m = SC.FXSO.MessageToClient
            Dim want As New List(Of String)
            Dim texts As New List(Of String)
            For i As Integer = 0 To SC.myc.MessageDTI.Rows.Count - 1
                Dim dr As Silverlight.DataRow = SC.myc.MessageDTI.Rows(i)
                ' A row with a null User_id counts as public information and is kept, while a row
                ' addressed to any user other than demo is skipped, so want holds only what demo
                ' should see.
                If dr(m.User_id.Alias) IsNot DBNull.Value AndAlso CStr(dr(m.User_id.Alias)) <> "demo" Then Continue For
                ' The bracketed tag comes from the language table at the current language SF.LW.L,
                ' so the expected text follows whichever language is active.
                Dim tag As String = If(dr(m.User_id.Alias) Is DBNull.Value, SF.LW.PublicInformation(SF.LW.L), SF.LW.PrivateMessage(SF.LW.L))
                want.Add(CDate(dr(m.SendDate.Alias)).ToString("yyyy-MM-dd HH:mm:ss") & " [" & tag & "]" & CStr(dr(m.Subject.Alias)))
                ' texts runs parallel to want, index for index, so texts(k) is the body of the
                ' k-th expected line.
                texts.Add(CStr(dr(m.MainText.Alias)))
            Next
            ' These two checks guard the data, because without at least one public and one private
            ' row the later steps would have nothing to open.
            Assert.Contains(want, Function(s) s.Contains("[" & SF.LW.PublicInformation(SF.LW.L) & "]"))
            Assert.Contains(want, Function(s) s.Contains("[" & SF.LW.PrivateMessage(SF.LW.L) & "]"))

            w.Run("click TButton.Button4")
            Dim list As ListBox = w.Find(Of ListBox)("MyList")
            ' Each item's content is a PgMgTiltAndDate, whose named text blocks are read through
            ' the Text helper.
            Dim items As List(Of PgMgTiltAndDate) = list.Items.Cast(Of ListBoxItem)().Select(Function(x) CType(x.Content, PgMgTiltAndDate)).ToList()
            ' The list must show the same lines in the same order as the table rows, since index k
            ' below is shared between want, texts and items.
            Assert.Equal(want, items.Select(Function(p) Text(p, "TxtDate") & " " & Text(p, "TxtTitle")).ToList())

            ' The private message opens with its date and text.
            Dim k As Integer = want.FindIndex(Function(s) s.Contains("[" & SF.LW.PrivateMessage(SF.LW.L) & "]"))
            ' The typed action reaches the k-th item's title block by index, which only works
            ' because the list order matches want.
            w.Run("click MyList[" & k & "].TxtTitle")
            ' The newest open ChildWindow must be the message window the click opened.
            Dim shown As PGmgToClient = Assert.IsType(Of PGmgToClient)(ChildWindow.OpenWindows.Last())
            Assert.Equal(Text(items(k), "TxtTitle"), CStr(shown.Title))
            Assert.Equal(Text(items(k), "TxtDate"), w.Find(Of TextBlock)("TxtShowDT").Text)
            Assert.Equal(texts(k), w.Find(Of TextBox)("TxtContent").Text)

            ' A second opening lists the same messages again.
            w.Run("click TButton.Button4")
            ' Reopening builds a new PgMymessage whose count still equals want's, so the messages
            ' are not listed twice.
            Assert.Equal(want.Count, ChildWindow.OpenWindows.OfType(Of PgMymessage)().Last().MyList.Items.Count)

            ' demo2's own private messages (seen by demo2 after a page reload) are not in demo's list.
            Dim other As Global.Host.Actions = Reload(w, "demo2", "demo2")
            other.Run("click TButton.Button4")
            ' Only titles starting with the private tag are kept, which works because the tag
            ' leads each title.
            Dim theirs = ChildWindow.OpenWindows.OfType(Of PgMymessage)().Last().MyList.Items.Cast(Of ListBoxItem)().
                Select(Function(x) Text(CType(x.Content, PgMgTiltAndDate), "TxtTitle")).
                Where(Function(t) t.StartsWith("[" & SF.LW.PrivateMessage(SF.LW.L) & "]")).ToList()
            ' Without at least one private title the loop below would prove nothing.
            Assert.NotEmpty(theirs)
            For Each t As String In theirs
                ' Each of demo2's private titles is matched against the part of demo's lines after
                ' the space that follows the date.
                Assert.DoesNotContain(want, Function(s) s.EndsWith(" " & t))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Covers the news window: the picker starts on the day before the system date, the system date
    ''' itself or an empty date keeps the panel collapsed, and the day before shows it; two buttons
    ''' open two different popups, and ButQute closes the window.
    ''' </summary>
    <Fact>
    Public Sub AskNewDatePickerShowsOnlyUpToTheDayBeforeAndOpensNewsPages()
        Using w As New World
            w.Login()
            w.Run("click TButton.Button5")
            Dim win As PGAskNew = Assert.IsType(Of PGAskNew)(ChildWindow.OpenWindows.Last())
            ' SystemDate is taken from SC.CF rather than the machine clock, so the expected
            ' default follows the program's own date.
            Dim dayBefore As Date = SC.CF.SystemDate.AddDays(-1)
            Dim picker As DatePicker = w.Find(Of DatePicker)("DatePicker1")
            Assert.Equal(dayBefore, picker.SelectedDate.Value)
            Dim panel As ScrollViewer = w.Find(Of ScrollViewer)("SVshow")

            w.Run("click BtnBSell", "set DatePicker1 " & SC.CF.SystemDate.ToString("yyyy-MM-dd"), "click BtnShow")
            Assert.Equal(Visibility.Collapsed, panel.Visibility)
            w.Run("set DatePicker1 ", "click BtnShow")
            Assert.Equal(Visibility.Collapsed, panel.Visibility)
            w.Run("set DatePicker1 " & dayBefore.ToString("yyyy-MM-dd"), "click BtnShow")
            Assert.Equal(Visibility.Visible, panel.Visibility)

            ' HtmlPage.Recorded logs browser calls, and counting first lets only the entries from
            ' these two clicks be taken.
            Dim before As Integer = HtmlPage.Recorded.Count
            w.Run("click BtnNew", "click BtnData")
            Dim opened = HtmlPage.Recorded.Skip(before).ToList()
            Assert.Equal(2, opened.Count)
            Assert.All(opened, Sub(r) Assert.StartsWith("popup http", r))
            ' The two popups must go to different addresses.
            Assert.NotEqual(opened(0), opened(1))

            w.Run("click ButQute")
            Assert.DoesNotContain(win, ChildWindow.OpenWindows)
        End Using
    End Sub

    ''' <summary>
    ''' Three mismatched inputs and an empty new password leave the server's password unchanged with
    ''' no message, a correct change updates the client row and shows success, and a reload then
    ''' refuses the old password and accepts the new one.
    ''' </summary>
    <Fact>
    Public Sub PasswordChangesOnTheServerOnlyWhenOldNewAndConfirmationAgree()
        Using w As New World
            w.Login()
            ' pw is the password column alias in the first ClientDT row, which is reread after
            ' each attempt to see whether the server pushed a change.
            Dim pw As String = SF.FXSO.clientUser.Password.Alias
            Dim client As Silverlight.DataRow = SC.myc.ClientDT.Rows(0)
            w.Run("click TButton.Button6")
            Dim dlg As UpdatePD = Assert.IsType(Of UpdatePD)(ChildWindow.OpenWindows.Last())
            ' This call only moves the printed mark so each attempt's check sees its own output.
            w.Printed()
            ' The refused cases are a wrong old password, a new password equal to the old one, and
            ' a confirmation that differs only in letter case.
            For Each refused As String() In {New String() {"wrong", "s3cret", "s3cret"}, New String() {"demo", "demo", "demo"}, New String() {"demo", "s3cret", "s3creT"}}
                ' The half-second wait leaves time for any server reply before the checks run.
                w.Run("set TxtOldPass " & refused(0), "set NewPassWord " & refused(1), "set ComfirPW " & refused(2), "click OKButton", "wait 0.5")
                Assert.DoesNotContain("[message]", w.Printed())
                Assert.Contains(dlg, ChildWindow.OpenWindows)
                Assert.Equal("demo", CStr(client(pw)))
            Next

            ' An empty new password is sent, the server refuses it and no success is shown.
            w.Run("set TxtOldPass demo", "set NewPassWord ", "set ComfirPW ", "click OKButton", "wait 1")
            Assert.DoesNotContain("[message]", w.Printed())
            Assert.Equal("demo", CStr(client(pw)))

            w.Run("click TButton.Button6", "set TxtOldPass demo", "set NewPassWord s3cret", "set ComfirPW s3cret", "click OKButton")
            ' Success needs both the success message and the updated client row; WaitFor polls the
            ' two together for up to ten seconds.
            Assert.True(w.WaitFor(Function() MessageBox.Shown.LastOrDefault() = SF.LW.ChangingIsSuccess(SF.LW.L) AndAlso CStr(client(pw)) = "s3cret"))
            Assert.DoesNotContain(ChildWindow.OpenWindows, Function(x) TypeOf x Is UpdatePD)

            ' A new login (page reload) refuses the old password and takes the new one.
            Dim again As Global.Host.Actions = Reload(w, "demo", "demo")
            ' With the old password the reloaded page shows this fixed failure text and keeps the
            ' main page hidden.
            Assert.Equal("登录不成功", MessageBox.Shown.Last())
            Assert.Equal(Visibility.Collapsed, CType(again.App.RootVisual, MainPage).Visibility)
            ' Only the password is retyped, because the user name typed by Reload stays in
            ' TextBox1.
            again.Run("set layout.PasswordBox1 s3cret")
            again.Run("click layout.Button1")
            Assert.True(w.WaitFor(Function() CType(again.App.RootVisual, MainPage).Visibility = Visibility.Visible))
        End Using
    End Sub

    ''' <summary>
    ''' The login language is set first, and the log-out prompt must use it; Cancel keeps the
    ''' connection Ok, while OK closes it, shows Disconnected and navigates the browser.
    ''' </summary>
    <Fact>
    Public Sub LogOutAsksInTheChosenLanguageCancelKeepsAndOkDisconnects()
        Using w As New World
            ' This radio button sets the language before login, and the expected prompt is
            ' loginout(2), so this choice maps to index 2.
            w.Run("set layout.RadioButton3 true")
            w.Login()
            Dim state As TextBlock = w.Find(Of TextBlock)("Topmen.StateValue")
            w.Run("click TButton.Button1")
            Assert.IsType(Of LoginOut)(ChildWindow.OpenWindows.Last())
            Assert.Equal(LanguageWord.loginout(2), w.Find(Of TextBlock)("TextBlock1").Text)

            w.Run("click CancelButton", "wait 1")
            Assert.Empty(ChildWindow.OpenWindows)
            Assert.Equal(SocketManagedU.ClientProcess.EnumConnectionStatus.Ok, SC.myc.ConnectionStatus)
            Assert.Equal(SF.LW.Good(SF.LW.L), state.Text)

            w.Run("click TButton.Button1", "click OKButton")
            Assert.True(w.WaitFor(Function() state.Text = SF.LW.Disconnected(SF.LW.L)))
            Assert.Equal(SocketManagedU.ClientProcess.EnumConnectionStatus.Closed, SC.myc.ConnectionStatus)
            Assert.StartsWith("navigate ", HtmlPage.Recorded.Last())
        End Using
    End Sub

    Private Shared Function Text(ByVal p As PgMgTiltAndDate, ByVal name As String) As String
        Return CType(p.FindName(name), TextBlock).Text
    End Function

    ''' <summary>The page loaded anew (a second run of the program, as a browser reload gives) and a login typed into it.</summary>
    Private Shared Function Reload(ByVal w As World, ByVal user As String, ByVal password As String) As Global.Host.Actions
        Dim a As Global.Host.Actions = Global.Host.Actions.Start()
        Dim n As Integer = MessageBox.Shown.Count
        a.Run("set layout.TextBox1 " & user)
        a.Run("set layout.PasswordBox1 " & password)
        a.Run("click layout.Button1")
        ' The result of WaitFor is ignored here, and callers check the outcome themselves.
        w.WaitFor(Function() CType(a.App.RootVisual, MainPage).Visibility = Visibility.Visible OrElse MessageBox.Shown.Count > n)
        Return a
    End Function
End Class
