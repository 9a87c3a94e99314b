Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>
''' Starts the stand-in server twice for the whole run: one that offers version 1.0, which the
''' gadget under test is not older than, and one that offers a newer version.
''' </summary>
<SetUpFixture>
Public Class Server
    Public Shared PortaAggiornato, PortaNuovaVersione, PortaChiusa As Integer

    <OneTimeSetUp> Public Sub Avvia()
        PortaAggiornato = PortaLibera()
        PortaNuovaVersione = PortaLibera()
        PortaChiusa = PortaLibera()
        StandInServer.Start(PortaAggiornato, New Version(1, 0))
        StandInServer.Start(PortaNuovaVersione, New Version(999, 0))
        ' The first request of a run is slow; the gadget's connection check allows only 300 ms.
        Proxy(PortaAggiornato)
        Call New WebClient().DownloadString("http://www.zalrovia.example/gadget/check_connessione.html")
    End Sub

    Private Shared Function PortaLibera() As Integer
        Dim ascolto As New Sockets.TcpListener(IPAddress.Loopback, 0)
        ascolto.Start()
        PortaLibera = CType(ascolto.LocalEndpoint, IPEndPoint).Port
        ascolto.Stop()
    End Function

    ''' <summary>Sends the gadget's requests to the server on this port, as http_proxy does.</summary>
    Public Shared Sub Proxy(ByVal porta As Integer)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & porta)
    End Sub
End Class

''' <summary>
''' What the tests share: fresh settings and the up-to-date server before each test, no window
''' left open after it, and the gadget started as My.MyApplication starts it.
''' </summary>
Public MustInherit Class Banco

    <SetUp> Public Sub Prepara()
        ' Every setting back to its default (Mono's Reset leaves the saved values in place).
        For Each impostazione As Global.System.Configuration.SettingsProperty In Programma.Settings.Properties
            Programma.Settings(impostazione.Name) = Convert.ChangeType(impostazione.DefaultValue, impostazione.PropertyType)
        Next
        ' The automatic update check would otherwise ask its question in the middle of a test.
        Programma.Settings.OpzioniVerificaAggiornamenti = False
        Server.Proxy(Server.PortaAggiornato)
    End Sub

    <TearDown> Public Sub Chiudi()
        For Each finestra As Form In Application.OpenForms.Cast(Of Form).ToList()
            finestra.Dispose()
        Next
    End Sub

    ''' <summary>The engine in the browser of the gadget last started.</summary>
    Protected Shared Motore As MotoreBrowser

    Protected Shared Function AvviaGadget() As Form1
        Dim gadget As New Form1
        gadget.Show()
        Attendi(Function() gadget.FormControlli IsNot Nothing AndAlso gadget.FormControlli.Visible)
        Motore = MotoreBrowser.Monta(gadget.FormControlli.WebBrowser1)
        Return gadget
    End Function

    ''' <summary>
    ''' Starts the gadget and waits until its connection check has found the server and the first
    ''' refresh, 3 s after the start, is done; the next one comes 10 minutes later.
    ''' </summary>
    Protected Shared Function AvviaGadgetInLinea() As Form1
        AvviaGadgetInLinea = AvviaGadget()
        Dim controlli As Form2 = AvviaGadgetInLinea.FormControlli
        Attendi(Function() Connesso(controlli) AndAlso controlli.TimerAggiornamentoAnteprime.Interval = 600000)
    End Function

    Protected Shared Function Connesso(ByVal controlli As Form2) As Boolean
        Return DirectCast(Campo(controlli, "ComputerEConnesso"), List(Of Boolean))(0)
    End Function

    ''' <summary>
    ''' Runs the forms' messages until the condition holds; fails after 45 s, more than one round of
    ''' the connection check (30 s).
    ''' </summary>
    Protected Shared Sub Attendi(ByVal condizione As Func(Of Boolean))
        Dim limite As Date = Now.AddSeconds(45)
        While Not condizione()
            If Now > limite Then Assert.Fail("condition not met in 45 s")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Protected Shared Function Campo(ByVal oggetto As Object, ByVal nome As String) As Object
        Return oggetto.GetType().GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oggetto)
    End Function

    ''' <summary>Calls a method that is not public, such as an event handler or On… raiser.</summary>
    Protected Shared Sub Chiama(ByVal oggetto As Object, ByVal tipo As Type, ByVal nome As String, ByVal ParamArray argomenti As Object())
        tipo.GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oggetto, argomenti)
    End Sub

    ''' <summary>The user's choice in a list: it raises SelectionChangeCommitted.</summary>
    Protected Shared Sub Scegli(ByVal lista As ComboBox, ByVal indice As Integer)
        lista.SelectedIndex = indice
        Chiama(lista, GetType(ComboBox), "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    ''' <summary>The user's click on a box: it raises CheckStateChanged, as setting Checked does not on Mono.</summary>
    Protected Shared Sub Clicca(ByVal casella As CheckBox)
        Chiama(casella, GetType(CheckBox), "OnClick", EventArgs.Empty)
    End Sub

    Protected Shared Sub Premi(ByVal controllo As Control, ByVal tasto As MouseButtons, ByVal x As Integer, ByVal y As Integer, ByVal evento As String)
        Chiama(controllo, GetType(Control), evento, New MouseEventArgs(tasto, 1, x, y, 0))
    End Sub

    ''' <summary>What the stand-in server printed of the clicks it received while azione ran.</summary>
    Protected Shared Function ClickRicevuti(ByVal azione As Action) As String
        Dim uscita As New IO.StringWriter
        Dim prima As IO.TextWriter = Console.Out
        Console.SetOut(uscita)
        Try
            azione()
        Finally
            Console.SetOut(prima)
        End Try
        Return uscita.ToString()
    End Function
End Class

''' <summary>
''' Answers the message boxes that open while it lives, and keeps their texts, so that a job that
''' ends in a modal message box does not hang the test.
''' </summary>
Public Class Messaggi
    Implements IDisposable
    Public ReadOnly Testi As New List(Of String)
    Private ReadOnly risposta As DialogResult
    Private WithEvents Orologio As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub New(Optional ByVal risposta As DialogResult = DialogResult.OK)
        Me.risposta = risposta
    End Sub

    Private Sub Orologio_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Orologio.Tick
        For Each finestra As Form In Application.OpenForms.Cast(Of Form).ToList()
            If finestra.GetType().Name = "MessageBoxForm" AndAlso finestra.DialogResult = DialogResult.None Then
                Testi.Add(CStr(finestra.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(finestra)))
                finestra.DialogResult = risposta
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Orologio.Dispose()
    End Sub
End Class

''' <summary>
''' Takes the place of the embedded browser's engine, which this machine lacks, and records the
''' addresses that the browser is asked to open.
''' </summary>
Public Class MotoreBrowser
    Inherits RealProxy
    Public ReadOnly Indirizzi As List(Of String)
    Private navigazione As Object

    Private Sub New(ByVal interfaccia As String, ByVal indirizzi As List(Of String))
        MyBase.New(Type.GetType("Mono.WebBrowser." & interfaccia & ", Mono.WebBrowser", True))
        Me.Indirizzi = indirizzi
    End Sub

    Public Shared Function Monta(ByVal browser As WebBrowser) As MotoreBrowser
        Dim motore As New MotoreBrowser("IWebBrowser", New List(Of String))
        motore.navigazione = New MotoreBrowser("DOM.INavigation", motore.Indirizzi).GetTransparentProxy()
        GetType(WebBrowserBase).GetField("webHost", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(browser, motore.GetTransparentProxy())
        Return motore
    End Function

    Public Overrides Function Invoke(ByVal messaggio As IMessage) As IMessage
        Dim chiamata As IMethodCallMessage = DirectCast(messaggio, IMethodCallMessage)
        Dim metodo As MethodInfo = DirectCast(chiamata.MethodBase, MethodInfo)
        Dim risultato As Object = Nothing
        If metodo.Name = "get_Navigation" Then
            risultato = navigazione
        ElseIf metodo.Name = "Go" AndAlso TypeOf chiamata.GetArg(0) Is String Then
            Indirizzi.Add(CStr(chiamata.GetArg(0)))
        ElseIf metodo.ReturnType.IsValueType AndAlso metodo.ReturnType IsNot GetType(Void) Then
            risultato = Activator.CreateInstance(metodo.ReturnType)
        End If
        Return New ReturnMessage(risultato, Nothing, 0, chiamata.LogicalCallContext, chiamata)
    End Function
End Class

''' <summary>
''' Run alone (mono GarreFen.Tests.exe), it starts the gadget and chooses "Chiudi il Gadget"; the
''' close test watches the process end. Exit code 1 means the program went on running.
''' </summary>
Public Module Chiusura
    Sub Main()
        Dim gadget As New Form1
        gadget.Show()
        Environment.ExitCode = 1
        gadget.FormControlli.ChiudiItem.PerformClick()
    End Sub
End Module
