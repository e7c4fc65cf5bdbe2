Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

' Windows Forms under Mono wants one thread at a time pumping its messages.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A window that a Phone's timer found and answered: its title and, for a message box, its text.
''' </summary>
Friend Class Prompt
    Public Shown As Boolean
    Public Message As String
End Class

''' <summary>
''' Drives the main window as a user does: shows it, types into its boxes, clicks its buttons,
''' answers its modal windows from a timer and pumps messages until the SDK's events arrive.
''' </summary>
Friend Class Phone
    Implements IDisposable

    Public ReadOnly Form As New MainForm()

    Sub New()
        Form.Show()
        Application.DoEvents()
    End Sub

    Public Shared Function FindIn(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso match(CType(child, T)) Then Return CType(child, T)
            Dim found As T = FindIn(child, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Function Box(Of T As Control)(ByVal name As String) As T
        Return FindIn(Of T)(Form, Function(c) c.Name = name)
    End Function

    Public Sub Type(ByVal name As String, ByVal text As String)
        Box(Of Control)(name).Text = text
    End Sub

    Public Sub Click(ByVal name As String)
        Box(Of Button)(name).PerformClick()
    End Sub

    Public ReadOnly Property Status() As String
        Get
            Return Box(Of StatusStrip)("mainStatusStrip").Items(0).Text
        End Get
    End Property

    ''' <summary>
    ''' The calls list, a "contact|status" line a row.
    ''' </summary>
    Public Function Rows() As String()
        Return Box(Of ListView)("callsList").Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToArray()
    End Function

    Public Sub SelectRow(ByVal index As Integer)
        Box(Of ListView)("callsList").Items(index).Selected = True
    End Sub

    Public Function Levels() As String
        Return Box(Of ProgressBar)("txLevel").Value & " " & Box(Of ProgressBar)("rxLevel").Value
    End Function

    ''' <summary>
    ''' Pumps messages until done, or for five seconds at the most.
    ''' </summary>
    Public Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(5)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Public Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        PumpUntil(Function() Date.Now > until)
    End Sub

    Public Shared Function FreePort() As Integer
        Using socket As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            socket.Bind(New IPEndPoint(IPAddress.Loopback, 0))
            Return CType(socket.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    Public Sub Online()
        Type("sipPort", FreePort().ToString())
        Click("btnOnline")
        Assert.Equal("Created", Status)
    End Sub

    ''' <summary>
    ''' Goes online and registers the user ID at localhost, so that "sip:user@localhost" is here.
    ''' </summary>
    Public Sub Register(ByVal user As String)
        Online()
        Type("userId", user)
        Click("btnRegister")
        PumpUntil(Function() Status = "Registered")
        Assert.Equal("Registered", Status)
    End Sub

    Public Sub Dial(ByVal remoteId As String)
        Type("remoteUri", remoteId)
        Click("btnDial")
    End Sub

    ''' <summary>
    ''' Dials a far end, waits for it to connect and selects its row.
    ''' </summary>
    Public Sub Connect(ByVal remoteId As String)
        Dial(remoteId)
        PumpUntil(Function() Rows().SequenceEqual({"sip:" & remoteId & "@localhost|Connected"}))
        SelectRow(0)
    End Sub

    ''' <summary>
    ''' Registers the user ID and dials it, answers Yes to the call that rings back, and waits for
    ''' both legs to connect.
    ''' </summary>
    Public Function CallMyself(ByVal user As String) As Prompt
        Register(user)
        Dim yes As Prompt = Answer("Incoming call", "Yes")
        Dial(user)
        PumpUntil(Function() Rows().Count(Function(r) r.EndsWith("|Connected")) = 2)
        Return yes
    End Function

    ''' <summary>
    ''' Answers the next window titled title: does what the test asks in it, then clicks the
    ''' button with that text, from a Windows Forms timer, so that it runs inside the modal loop.
    ''' </summary>
    Public Shared Function Answer(ByVal title As String, ByVal button As String, Optional ByVal fill As Action(Of Form) = Nothing) As Prompt
        Dim seen As New Prompt
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim window As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = title AndAlso f.Visible)
                Dim target As Button = If(window Is Nothing OrElse seen.Shown, Nothing, FindIn(Of Button)(window, Function(b) b.Text.Replace("&", "") = button))
                If target Is Nothing Then Return
                timer.Dispose()
                seen.Shown = True
                Dim text As FieldInfo = window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then seen.Message = CStr(text.GetValue(window))
                If fill IsNot Nothing Then fill(window)
                target.PerformClick()
            End Sub
        timer.Start()
        Return seen
    End Function

    Public Shared Function Pager(ByVal uri As String) As Form
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f Is PagerForm AndAlso f.Text = uri)
    End Function

    ''' <summary>
    ''' The bodies of the lines of a pager window that came with this prefix, in order.
    ''' </summary>
    Public Shared Function Said(ByVal pager As Form, ByVal prefix As String) As String()
        Dim lines As String() = FindIn(Of TextBox)(pager, Function(t) t.Name = "messages").Text.Split({vbCrLf}, StringSplitOptions.None)
        Return Enumerable.Range(0, lines.Length - 1).Where(Function(i) lines(i).Contains(" " & prefix & " : ")).Select(Function(i) lines(i + 1)).ToArray()
    End Function

    ''' <summary>
    ''' Moves a slider as the user's drag does, which raises its Scroll event.
    ''' </summary>
    Public Sub Slide(ByVal name As String, ByVal value As Integer)
        Dim bar As TrackBar = Box(Of TrackBar)(name)
        bar.Value = value
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Writes a 16-bit PCM mono WAV file at 8 kHz holding a square wave, each 100 ms at its own
    ''' amplitude.
    ''' </summary>
    Public Shared Sub WriteWave(ByVal file As String, ByVal ParamArray amplitudes As Short())
        Using writer As New BinaryWriter(System.IO.File.Create(file))
            Dim data As Integer = amplitudes.Length * 1600
            writer.Write("RIFF".ToCharArray())
            writer.Write(36 + data)
            writer.Write("WAVEfmt ".ToCharArray())
            writer.Write(16)
            writer.Write(CShort(1))
            writer.Write(CShort(1))
            writer.Write(8000)
            writer.Write(16000)
            writer.Write(CShort(2))
            writer.Write(CShort(16))
            writer.Write("data".ToCharArray())
            writer.Write(data)
            For Each amplitude As Short In amplitudes
                For i As Integer = 0 To 799
                    writer.Write(If(i Mod 2 = 0, amplitude, CShort(-amplitude)))
                Next
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Form.proxy.Shutdown()
        Application.DoEvents()
    End Sub
End Class
