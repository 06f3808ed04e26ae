Imports ImportPolozkovychDokladu

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a job as the program does: in a working folder of its own, on an STA thread with the
''' main window Hlavni (the thread's default instance) shown. Every message box that shows is
''' closed and its text kept in Zpravy.
''' </summary>
Friend Class Okno
    Public ReadOnly Slozka As String = Path.Combine(Path.GetTempPath(), "ipd_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Zpravy As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Slozka)
    End Sub

    Public Sub Zapis(soubor As String, ParamArray radky() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Slozka, soubor)))
        File.WriteAllLines(Path.Combine(Slozka, soubor), radky, New Text.UTF8Encoding(False))
    End Sub

    ''' <summary>nastav.txt and nastav.ini of a unit whose licence allows templates, cards and companies.</summary>
    Public Sub ZapisNastaveni(pathPohoda As String, ic As String, database As String)
        Zapis("nastav.txt", pathPohoda, "", database, "", "uzivatel", "False", "False", "False")
        Zapis("nastav.ini", ic, "", "heslo", "True", "", "False", "True", "True", "", "", "True")
    End Sub

    ''' <summary>The POHODA stand-in in the folder pohoda of the working folder; gives the folder.</summary>
    Public Function ZalozPohodu() As String
        Dim pohoda As String = Path.Combine(Slozka, "pohoda")
        Directory.CreateDirectory(pohoda)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Pohoda.exe"), Path.Combine(pohoda, "Pohoda.exe"))
        Return pohoda
    End Function

    Public Sub Spust(akce As Action(Of Hlavni))
        Dim chyba As Exception = Nothing
        Dim vlakno As New Thread(
            Sub()
                Dim puvodni As String = Environment.CurrentDirectory
                Environment.CurrentDirectory = Slozka
                Dim casovac As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler casovac.Tick, AddressOf ZavriZpravy
                Try
                    SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                    ' Mono posts every BackgroundWorker result through one control made on the first UI
                    ' thread of the process; this thread gets its own, so that the results reach it.
                    Dim ovladac As New Control()
                    ovladac.CreateControl()
                    GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, ovladac)
                    casovac.Start()
                    Dim okno As Hlavni = Global.ImportPolozkovychDokladu.My.MyProject.Forms.Hlavni
                    okno.Show()
                    Application.DoEvents()
                    akce(okno)
                    If Not okno.IsDisposed Then okno.Close()
                Catch ex As Exception
                    chyba = ex
                Finally
                    casovac.Stop()
                    Environment.CurrentDirectory = puvodni
                End Try
            End Sub)
        vlakno.SetApartmentState(ApartmentState.STA)
        vlakno.Start()
        vlakno.Join()
        If chyba IsNot Nothing Then Throw New Exception(chyba.ToString())
    End Sub

    ''' <summary>Lets the window work until podminka holds (at most 60 s).</summary>
    Public Sub Cekej(podminka As Func(Of Boolean))
        Dim konec As Date = Date.Now.AddSeconds(60)
        Do Until podminka() OrElse Date.Now > konec
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Application.DoEvents()
    End Sub

    Private Sub ZavriZpravy(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                SyncLock Zpravy
                    Zpravy.Add(CStr(text))
                End SyncLock
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            End If
        Next
    End Sub
End Class
