Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' form work on one UI thread with its own message loop, as the program does,
''' and closes each modal window (message box) that the work opens, keeping its caption.
''' </summary>
Public NotInheritable Class Ui
    Public Shared ReadOnly Messages As New List(Of String)
    ''' <summary>The answer given to the next message boxes (OK closes a plain one).</summary>
    Public Shared Réponse As DialogResult = DialogResult.OK
    Private Shared ReadOnly Porteur As Control = Démarrer()

    Private Shared Function Démarrer() As Control
        Dim c As Control = Nothing
        Dim prêt As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                c = New Control()
                                c.CreateControl()
                                prêt.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not prêt.WaitOne(60000) Then Throw New InvalidOperationException("The UI thread did not start (no X display?).")
        Return c
    End Function

    Public Shared Sub Run(action As Action)
        Porteur.Invoke(Sub()
                           Messages.Clear()
                           Dim minuterie As New System.Windows.Forms.Timer With {.Interval = 100}
                           AddHandler minuterie.Tick, Sub()
                                                          For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                              If f.Modal Then Messages.Add(f.Text) : f.DialogResult = Réponse
                                                          Next
                                                      End Sub
                           minuterie.Start()
                           Try
                               action()
                           Finally
                               minuterie.Stop()
                               minuterie.Dispose()
                               Réponse = DialogResult.OK
                               ' The forms repaint now, not while the test run ends (Mono then fails to unload the test domain).
                               For k = 1 To 10
                                   Application.DoEvents()
                                   Thread.Sleep(10)
                               Next
                           End Try
                       End Sub)
    End Sub

    ''' <summary>Lets the form work run until the condition holds (the window manager acts meanwhile), two seconds at most.</summary>
    Public Shared Sub Attendre(condition As Func(Of Boolean))
        For k = 1 To 200
            If condition() Then Exit For
            Application.DoEvents() : Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>The main form as the program runs it: its default instance, shown, so Load has run.</summary>
    Public Shared Function Principal() As RenbeFen.frmParamCadran
        Dim f = RenbeFen.My.Forms.frmParamCadran
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>Types a place and a wall on the main form: latitude, longitude and declination in degrees.</summary>
    Public Shared Sub Saisir(f As RenbeFen.frmParamCadran, lat As String, lng As String, décli As String, Optional style As String = "0.1", Optional report As String = "0.1")
        f.txtLatDeg.Text = lat : f.txtLatMin.Text = "" : f.txtLatSec.Text = ""
        f.txtLongDeg.Text = lng : f.txtLongMin.Text = "" : f.txtLongSec.Text = ""
        f.txtDécliDeg.Text = décli : f.txtDécliMin.Text = "" : f.txtDécliSec.Text = ""
        f.txtLgStyle.Text = style : f.txtReport.Text = report
    End Sub

    ''' <summary>Counts the pixels of a picture that differ from its corner's colour.</summary>
    Public Shared Function PixelsDessinés(b As Bitmap) As Integer
        Dim fond = b.GetPixel(0, 0), n = 0
        For x = 0 To b.Width - 1 Step 2
            For y = 0 To b.Height - 1 Step 2
                If b.GetPixel(x, y) <> fond Then n += 1
            Next
        Next
        Return n
    End Function
End Class
