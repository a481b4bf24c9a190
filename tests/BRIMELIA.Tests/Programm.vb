Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Startet das Programm wie Form3_Main.Main es tut, aber auf einem eigenen UI-Thread, damit die
''' Tests Dialoge (auch modale und MessageBoxen) beantworten können. Alles, was Formulare berührt,
''' läuft über Ausfuehren auf diesem Thread.
''' </summary>
Public NotInheritable Class Programm
    Private Shared ReadOnly Bereit As New ManualResetEventSlim(False)
    Private Shared Huelle As Form
    Private Shared ReadOnly Antworten As New List(Of KeyValuePair(Of String, Action(Of Form)))
    Public Shared ReadOnly Meldungen As New List(Of String)
    Private Shared _Hauptfenster As Form3_Main
    Public Shared ReadOnly Property Hauptfenster As Form3_Main
        Get
            Starten()
            Return _Hauptfenster
        End Get
    End Property
    Private Shared StartFehler As Exception

    Private Shared UiThread As Thread
    ''' <summary>Gesetzt, wenn eine Aktion zu lange wartet: der Timer schließt dann die offenen modalen Formen.</summary>
    Private Shared Abbrechen As Boolean
    Private Shared ReadOnly Geschlossen As New List(Of String)
    ''' <summary>Die sichtbaren beantworteten Formen; eine wiederverwendete Form (Form3_Main zeigt dieselben
    ''' Module immer wieder) gilt nach dem Schließen wieder als unbeantwortet.</summary>
    Private Shared ReadOnly Beantwortete As New List(Of Form)

    ''' <summary>Startet den UI-Thread beim ersten Gebrauch (nicht im Shared Sub New: der UI-Thread liest die Felder dieser Klasse).</summary>
    Private Shared Sub Starten()
        SyncLock Bereit
            If UiThread IsNot Nothing Then Return
            UiThread = New Thread(AddressOf UiSchleife)
        End SyncLock
        Dim T = UiThread
        T.SetApartmentState(ApartmentState.STA)
        T.IsBackground = True
        T.Start()
        Bereit.Wait()
        If StartFehler IsNot Nothing Then Throw New Exception("Start fehlgeschlagen", StartFehler)
    End Sub

    Private Shared Sub UiSchleife()
        Huelle = New Form
        Dim H = Huelle.Handle
        Dim Uhr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Uhr.Tick, AddressOf DialogeBeantworten
        Uhr.Start()
        Try
            _Hauptfenster = New Form3_Main
            _Hauptfenster.Show()
        Catch ex As Exception
            StartFehler = ex
        End Try
        Bereit.Set()
        Application.Run()
    End Sub

    ''' <summary>Beantwortet offene Dialoge: MessageBoxen werden notiert und geschlossen.</summary>
    Private Shared Sub DialogeBeantworten(sender As Object, e As EventArgs)
        Beantwortete.RemoveAll(Function(b) Not b.Visible)
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not F.Visible OrElse Not F.Modal Then Continue For
            Dim Name = F.GetType().Name
            If Abbrechen Then
                Geschlossen.Add(Name)
                F.Close()
                Continue For
            End If
            If Beantwortete.Contains(F) Then Continue For
            Dim Antwort = Antworten.FirstOrDefault(Function(a) a.Key = Name)
            If Antwort.Value IsNot Nothing Then
                Beantwortete.Add(F)
                Antworten.Remove(Antwort)
                Antwort.Value.Invoke(F)
            ElseIf Name = "MessageBoxForm" Then
                Beantwortete.Add(F)
                Meldungen.Add(CStr(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                F.Close()
            End If
        Next
    End Sub

    ''' <summary>Die nächste sichtbare modale Form dieses Typnamens wird an Antwort übergeben.</summary>
    Public Shared Sub BeiDialog(TypName As String, Antwort As Action(Of Form))
        Starten()
        Huelle.Invoke(Sub() Antworten.Add(New KeyValuePair(Of String, Action(Of Form))(TypName, Antwort)))
    End Sub

    ''' <summary>Führt Aktion auf dem UI-Thread aus (auch wenn sie modal wartet) und gibt Fehler weiter. Bleibt
    ''' ein Dialog ohne Antwort, schließt der Timer die offenen modalen Formen und der Test schlägt fehl.
    ''' Nicht gebrauchte Antworten gelten danach nicht mehr.</summary>
    Public Shared Sub Ausfuehren(Aktion As Action)
        Starten()
        Dim Fehler As Exception = Nothing
        Geschlossen.Clear()
        Dim Fertig = Huelle.BeginInvoke(Sub()
                                            Try
                                                Aktion()
                                            Catch ex As Exception
                                                Fehler = ex
                                            Finally
                                                Antworten.Clear()
                                                Beantwortete.RemoveAll(Function(b) Not b.Visible)
                                                Abbrechen = False
                                            End Try
                                        End Sub)
        If Not Fertig.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(3)) Then
            Abbrechen = True
            Fertig.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(1))
            Throw New TimeoutException("Dialog ohne Antwort, geschlossen: " & String.Join(", ", Geschlossen))
        End If
        If Fehler IsNot Nothing Then Throw New Exception("Fehler im UI-Thread", Fehler)
    End Sub

    ''' <summary>Ruft eine private Routine eines Formulars auf, wie sein Ereignis es täte.</summary>
    Public Shared Sub Klick(Ziel As Object, Routine As String)
        Ziel.GetType().GetMethod(Routine, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Ziel, {Ziel, EventArgs.Empty})
    End Sub

    Public Shared ReadOnly Property StandIn As String
        Get
            Return Environment.GetEnvironmentVariable("PLANEX_RUN")
        End Get
    End Property
End Class
