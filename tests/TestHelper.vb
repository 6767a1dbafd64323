Imports System.Reflection
Imports System.Threading
Imports VELRELIA.ConfigurerTeamBox

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the window as the program does, reaches its private members and waits on its threads.
''' </summary>
Module TestHelper

    ''' <summary>The name the program gives itself (Application.ProductName in its own code).</summary>
    Public ReadOnly ProductName As String = GetType(frmMain).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product

    ''' <summary>The settings file that frmMain reads and writes beside the running program.</summary>
    Public ReadOnly SettingsFile As String = Path.Combine(Application.StartupPath, ProductName)

    ''' <summary>The USB key: a folder at the root whose path is two characters long, three with \ added.</summary>
    Public Const KeyFolder As String = "/k"

    Public ReadOnly RepositoryRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))

    Function OpenWindow() As frmMain
        Dim f As New frmMain()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ''' <summary>Runs the window's check of the typed network settings.</summary>
    Function InputAccepted(ByVal f As frmMain) As Boolean
        Return CBool(CallPrivate(f, "verifierSaisieDonneesReseau"))
    End Function

    ''' <summary>Types an address into a masked box as the program shows it.</summary>
    Sub TypeAddress(ByVal f As frmMain, ByVal box As MaskedTextBox, ByVal address As String)
        box.Text = CStr(CallPrivate(f, "formatage_IpPourSaisie", address))
    End Sub

    Function ReadAddress(ByVal f As frmMain, ByVal box As MaskedTextBox) As String
        Return CStr(CallPrivate(f, "formatage_DecimalSeparator", box.Text))
    End Function

    Sub TypeNetwork(ByVal f As frmMain, ByVal ip As String, ByVal mask As String, ByVal gateway As String, ByVal dns As String)
        TypeAddress(f, f.IpAddressBox, ip)
        TypeAddress(f, f.MaskBox, mask)
        TypeAddress(f, f.GatewayBox, gateway)
        TypeAddress(f, f.DnsServerBox, dns)
    End Sub

    ''' <summary>Pumps the window's messages until the condition holds or the time is out.</summary>
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Sub DeleteSettingsAndKey()
        If File.Exists(SettingsFile) Then File.Delete(SettingsFile)
        If Directory.Exists(KeyFolder) Then Directory.Delete(KeyFolder, True)
    End Sub

End Module

''' <summary>
''' Answers the dialogs that open on this thread while it lives, each with the next answer given
''' (the text of the button to press), OK once they are used up, and records each message shown.
''' </summary>
Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly _answers As Queue(Of String)
    Private ReadOnly _answered As New HashSet(Of Form)
    Private ReadOnly _timer As New System.Windows.Forms.Timer With {.Interval = 50}

    Sub New(ByVal ParamArray answers As String())
        _answers = New Queue(Of String)(answers)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        _answered.RemoveWhere(Function(x) Not x.Visible)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is frmMain AndAlso x.Visible).ToList()
            If Not _answered.Add(dialog) Then Continue For
            Dim buttons As List(Of Button) = dialog.Controls.OfType(Of Button)().ToList()
            Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dialogs.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
            Dim wanted As String = If(_answers.Count > 0, _answers.Dequeue(), "OK")
            buttons.First(Function(b) b.Text = wanted).PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub

End Class
