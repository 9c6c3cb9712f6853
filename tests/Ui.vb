''' <summary>
''' Test helpers: one UI thread for every form, a fresh sample directory in slapd for each test, the answers to the
''' message boxes and dialogs that the program opens, and the events that a user's clicks raise.
''' </summary>
Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly Root As String = FindRoot()
    Private Ticker As Windows.Forms.Timer
    Private OnDialog As Func(Of Form, Boolean)
    Private Failure As Exception
    Private SlapdPid As Integer
    Private SlapdData As String
    ''' <summary>Caption and text of each message box that was answered, in order.</summary>
    Friend ReadOnly Seen As New List(Of String)

    Sub New()
        Dim uiThread As New Thread(Sub()
                                       For Each job In Work.GetConsumingEnumerable()
                                           job()
                                       Next
                                   End Sub) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
    End Sub

    ''' <summary>The program's main window, as My.Forms gives it to the program.</summary>
    Function Main() As ATGM
        Dim defaults As Object = Forms()
        Return CType(defaults.GetType().GetProperty("ATGM").GetValue(defaults), ATGM)
    End Function

    ''' <summary>The program's My.Forms, which the compiler keeps from other assemblies.</summary>
    Function Forms() As Object
        Return GetType(ATGM).Assembly.GetType("Agregate_Team_Group_Memberships.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>Starts a fresh copy of the sample directory and runs the test's body on the UI thread.</summary>
    Sub Run(ByVal body As Action)
        StartSlapd()
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         Seen.Clear()
                         Answers.Clear()
                         OnDialog = Nothing
                         Failure = Nothing
                         If Ticker Is Nothing Then
                             Ticker = New Windows.Forms.Timer With {.Interval = 100}
                             AddHandler Ticker.Tick, AddressOf Answer
                             Ticker.Start()
                         End If
                         body()
                     Catch ex As Exception
                         If Failure Is Nothing Then Failure = ex
                     Finally
                         For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                             If Not TypeOf f Is ATGM Then f.Close()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        Dim finished As Boolean = done.Wait(TimeSpan.FromSeconds(120))
        StopSlapd()
        If Not finished Then Throw New TimeoutException("the UI thread did not finish the test")
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>The answers, in order, to the next message boxes; any other box is answered OK.</summary>
    Sub Reply(ByVal ParamArray results() As DialogResult)
        For Each r In results
            Answers.Enqueue(r)
        Next
    End Sub

    ''' <summary>Works a modal dialog once it is shown: handler returns True when it is done with the dialog.</summary>
    Sub WhenShown(ByVal handler As Func(Of Form, Boolean))
        OnDialog = handler
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                    Seen.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                ElseIf OnDialog IsNot Nothing AndAlso f.Visible AndAlso f.Modal Then
                    Dim handler = OnDialog
                    OnDialog = Nothing
                    If Not handler(f) Then OnDialog = handler
                End If
            Next
        Catch ex As Exception
            If Failure Is Nothing Then Failure = ex
            For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                f.Close()
            Next
        End Try
    End Sub

    ''' <summary>Raises a control's event as a user's action does, through its protected On... method.</summary>
    Sub Raise(ByVal target As Object, ByVal onMethod As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>A click on a menu item: its menu's ItemClicked, then its own Click.</summary>
    Sub ClickMenu(ByVal item As ToolStripItem)
        Raise(item.Owner, "OnItemClicked", New ToolStripItemClickedEventArgs(item))
        item.PerformClick()
    End Sub

    ''' <summary>Moves the pointer onto a list row and clicks it with onMethod ("OnClick" or "OnDoubleClick").</summary>
    Sub ClickRow(ByVal item As ListViewItem, ByVal onMethod As String)
        Dim list As ListView = item.ListView
        SelectRows(list, item.Text)
        Cursor.Position = list.PointToScreen(New Drawing.Point(item.Bounds.Left + 5, item.Bounds.Top + item.Bounds.Height \ 2))
        Raise(list, onMethod, EventArgs.Empty)
    End Sub

    ''' <summary>Selects just the named rows of a list.</summary>
    Sub SelectRows(ByVal list As ListView, ByVal ParamArray names() As String)
        list.SelectedItems.Clear()
        For Each name In names
            Row(list, name).Selected = True
        Next
    End Sub

    ''' <summary>Types a target group and presses Search.</summary>
    Sub Search(ByVal group As String)
        Main().Show()
        Main().tbGroupName.Text = group
        Main().btnSearch.PerformClick()
    End Sub

    Function Row(ByVal list As ListView, ByVal name As String) As ListViewItem
        Return list.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = name)
    End Function

    Function Rows(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ''' <summary>The directory as slapd holds it: the values of attr on the entry whose cn is given, read directly over
    ''' the stand-in's connection.</summary>
    Function Values(ByVal cn As String, ByVal attr As String) As String()
        Dim entry As LdapEntry = LdapServer.Search("dc=corp,dc=example", LdapConnection.SCOPE_SUB, "(cn=" & cn & ")", New String() {attr})(0)
        If attr.ToLower() = "dn" Then Return New String() {entry.DN.ToLower()}
        Dim a = entry.getAttribute(attr)
        Return If(a Is Nothing, New String() {}, a.StringValueArray.Select(Function(v) v.ToLower()).ToArray())
    End Function

    Function Dn(ByVal cn As String) As String
        Return Values(cn, "dn")(0)
    End Function

    ''' <summary>Deletes the entry whose cn is given, as another administrator may while the program lists it.</summary>
    Sub Delete(ByVal cn As String)
        LdapServer.Run(Function(conn)
                           conn.Delete(Dn(cn))
                           Return True
                       End Function)
    End Sub

    ''' <summary>Adds a group with one member under the given OU, as another administrator may.</summary>
    Sub AddGroup(ByVal cn As String, ByVal ou As String, ByVal member As String)
        Dim attrs As New LdapAttributeSet()
        attrs.Add(New LdapAttribute("objectClass", "group"))
        attrs.Add(New LdapAttribute("cn", cn))
        attrs.Add(New LdapAttribute("member", member))
        LdapServer.Run(Function(conn)
                           conn.Add(New LdapEntry("CN=" & cn & "," & ou, attrs))
                           Return True
                       End Function)
    End Sub

    Private Sub StartSlapd()
        StopSlapd()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        SlapdData = IO.Path.Combine(IO.Path.GetTempPath(), "atgm-tests-slapd-" & port)
        Dim start As New ProcessStartInfo("bash", """" & IO.Path.Combine(Root, "stubs", "slapd", "start-slapd.sh") & """ " & port & " """ & SlapdData & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(start)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("slapd did not start")
            SlapdPid = CInt(output.Trim())
        End Using
        Environment.SetEnvironmentVariable("LDAP_SERVER", "127.0.0.1:" & port)
    End Sub

    Private Sub StopSlapd()
        If SlapdPid = 0 Then Return
        Try
            Process.GetProcessById(SlapdPid).Kill()
            IO.Directory.Delete(SlapdData, True)
        Catch ex As Exception
        End Try
        SlapdPid = 0
    End Sub

    Private Function FindRoot() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not IO.File.Exists(IO.Path.Combine(folder, "stubs", "slapd", "start-slapd.sh"))
            folder = IO.Path.GetDirectoryName(folder.TrimEnd(IO.Path.DirectorySeparatorChar))
        End While
        Return folder
    End Function
End Module
