Imports System.Reflection
Imports System.Threading
Imports Profilowanie_Grid

''' <summary>
''' Test helper: a fresh copy of the seeded GT database, the program's own start with its dialogs
''' answered as a user answers them, SQL through the stand-in, and Form1's private members.
''' </summary>
Public Module Pomocnik
    ''' <summary>
    ''' Points at the same database that NowaBaza recreates, so Sql and Wartosc read the copy the
    ''' current test works on.
    ''' </summary>
    Public Const Polaczenie As String = "Data Source=127.0.0.1;Initial Catalog=gtfirma;User ID=gtadmin;Password=gtadmin"
    ''' <summary>
    ''' Holds one entry per modal dialog the timer saw: its caption, a bar, then its msgbox_text if
    ''' it has one. It also gets NIEOCZEKIWANE entries for dialogs with no queued answer or whose
    ''' answer threw. NowaBaza clears it before each test.
    ''' </summary>
    Public ReadOnly Widziane As New List(Of String)
    ''' <summary>
    ''' Each dialog takes one answer, in the order the dialogs appear; NowaBaza drops any answers
    ''' left over.
    ''' </summary>
    Private ReadOnly odpowiedzi As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' A dialog still open on a later tick, or while its answer opens a nested dialog, is found
    ''' here and not answered a second time.
    ''' </summary>
    Private ReadOnly obsluzone As New HashSet(Of Form)
    ''' <summary>
    ''' A Windows Forms timer ticks whenever a message loop runs on the UI thread, including a modal
    ''' dialog's own loop. So it can answer a dialog while the code that opened it is blocked in
    ''' ShowDialog.
    ''' </summary>
    Private WithEvents zegar As New System.Windows.Forms.Timer With {.Interval = 40}

    Public Sub NowaBaza()
        ' The forced drop below kills pooled connections to the old database; clearing the pools
        ' makes the next SqlConnection open a fresh session on the new copy.
        SqlConnection.ClearAllPools()
        ' WITH (FORCE) ends sessions still open on the database so the drop does not fail; the
        ' copy then comes from gtfirma_wzor, so each test starts from the same seeded data.
        Psql("DROP DATABASE IF EXISTS gtfirma WITH (FORCE)")
        Psql("CREATE DATABASE gtfirma TEMPLATE gtfirma_wzor")
        Widziane.Clear()
        odpowiedzi.Clear()
        ' These are shared members of Form1 and keep their values from one test to the next, so
        ' they are reset before the program starts.
        Form1.Demo = False : Form1.Demo10dni = False : Form1.Liczba_Stanowisk = 0
        Form1.WersjaUprawenien = 2502 : Form1.demodata = #12/31/2039#
        zegar.Start()
    End Sub

    Private Sub Psql(ByVal sql As String)
        ' With ON_ERROR_STOP, psql exits with a nonzero code when the statement fails; the
        ' statement travels inside double quotes as the single -c argument.
        Dim p As New ProcessStartInfo("psql", "-h 127.0.0.1 -U gtadmin -d postgres -q -v ON_ERROR_STOP=1 -c """ & sql & """") With {.UseShellExecute = False}
        ' The password comes from the environment so psql does not stop to prompt for it.
        p.EnvironmentVariables("PGPASSWORD") = "gtadmin"
        Using pr As Process = Process.Start(p)
            pr.WaitForExit()
            ' A failed drop or copy stops the setup at once, rather than letting the test run
            ' against the previous database.
            If pr.ExitCode <> 0 Then Throw New Exception("psql: " & sql)
        End Using
    End Sub

    ''' <summary>Runs SQL through the stand-in SQL Server; the first result.</summary>
    Public Function Sql(ByVal polecenie As String) As DataTable
        Dim t As New DataTable
        Using c As New SqlConnection(Polaczenie), a As New SqlDataAdapter(polecenie, c)
            ' Fill opens and closes the connection itself, so each call uses one short session.
            a.Fill(t)
        End Using
        Return t
    End Function

    Public Function Wartosc(ByVal polecenie As String) As Object
        Dim t As DataTable = Sql(polecenie)
        ' Nothing means no row came back; a row whose first value is SQL NULL gives DBNull.Value
        ' instead, which the object_id checks in the tests compare against.
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0))
    End Function

    ''' <summary>Queues the answers to the next dialogs, in the order that they appear.</summary>
    Public Sub Odpowiedz(ParamArray akcje As Action(Of Form)())
        For Each a As Action(Of Form) In akcje
            odpowiedzi.Enqueue(a)
        Next
    End Sub

    ''' <summary>Answers a message box with the button of this result.</summary>
    Public Function Przycisk(ByVal wynik As DialogResult) As Action(Of Form)
        Return Sub(f)
                   ' The search covers nested controls, and clicking the matching button runs the
                   ' dialog's own click handling. A form without such a button is closed by
                   ' setting its DialogResult directly.
                   Dim b As Button = Przyciski(f).FirstOrDefault(Function(x) x.DialogResult = wynik)
                   If b IsNot Nothing Then b.PerformClick() Else f.DialogResult = wynik
               End Sub
    End Function

    Private Function Przyciski(ByVal c As Control) As IEnumerable(Of Button)
        ' Searches depth first: the control's own buttons, then those of each child in turn, so
        ' FirstOrDefault prefers buttons placed directly on the form.
        Return c.Controls.OfType(Of Button).Concat(c.Controls.Cast(Of Control).SelectMany(Function(x) Przyciski(x)))
    End Function

    Public ReadOnly OK As Action(Of Form) = Przycisk(DialogResult.OK)
    Public ReadOnly Tak As Action(Of Form) = Przycisk(DialogResult.Yes)
    Public ReadOnly Nie As Action(Of Form) = Przycisk(DialogResult.No)

    ''' <summary>The connection dialog as a new user fills it.</summary>
    Public Sub PolaczZBaza(ByVal f As Form)
        Ustaw(f, "tb_Serwer", "127.0.0.1") : Ustaw(f, "tb_Login", "gtadmin") : Ustaw(f, "tb_Haslo", "gtadmin")
        ' The combo is filled only by the list button, which queries the server, so the database
        ' can be chosen only after this click. OK then opens a trial connection before the dialog
        ' closes.
        Kontrolka(Of Button)(f, "bt_Bazy").PerformClick()
        Kontrolka(Of ComboBox)(f, "cb_Baza").SelectedItem = "gtfirma"
        Kontrolka(Of Button)(f, "bt_OK").PerformClick()
    End Sub

    Public Sub ZalogujSzefa(ByVal f As Form)
        ' SelectedValue picks by the combo's value member, here 1, not by position.
        Kontrolka(Of ComboBox)(f, "cb_Uzytkownik").SelectedValue = 1
        Ustaw(f, "tb_Haslo", "szef")
        Kontrolka(Of Button)(f, "bt_OK").PerformClick()
    End Sub

    Public Sub Ustaw(ByVal f As Control, ByVal nazwa As String, ByVal tekst As String)
        Kontrolka(Of TextBox)(f, nazwa).Text = tekst
    End Sub

    Public Function Kontrolka(Of T As Control)(ByVal f As Control, ByVal nazwa As String) As T
        ' Find searches all descendants. First throws when no control has the name, and CType
        ' throws when it has another type, so a renamed control fails the test.
        Return CType(f.Controls.Find(nazwa, True).First, T)
    End Function

    ''' <summary>
    ''' The program's start: Form1 shown, the connection dialog, the GT sign-in, then the given
    ''' answers (by default the trial's first text and "Zainicjowano...").
    ''' </summary>
    Public Function Uruchom(ParamArray dalej As Action(Of Form)()) As Form1
        ' The connection dialog and the sign-in open on every start, so their answers go ahead of
        ' the caller's.
        Odpowiedz(AddressOf PolaczZBaza, AddressOf ZalogujSzefa)
        ' With no arguments, the two later dialogs get OK; passing any answers replaces both.
        Odpowiedz(If(dalej.Length = 0, {OK, OK}, dalej))
        Dim f As New Form1
        ' Dialogs that Form1 opens modally while showing are answered by the timer from inside
        ' their own loops.
        f.Show()
        ' The first wait also ends once the answers are used up; the second then waits for loaded.
        ' Each has its own sixty-second limit, so a start that never finishes still returns f, and
        ' the test then fails on its assertions or in TearDown.
        Czekaj(Function() f.loaded OrElse odpowiedzi.Count = 0)
        Czekaj(Function() f.loaded)
        Return f
    End Function

    Public Sub Czekaj(ByVal warunek As Func(Of Boolean), Optional ByVal sekundy As Integer = 60)
        Dim koniec As Date = Now.AddSeconds(sekundy)
        ' DoEvents lets timer ticks and queued UI work run between checks. On timeout the loop
        ' simply ends without throwing.
        While Not warunek() AndAlso Now < koniec
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Public Sub Zamknij(ByVal f As Form1)
        If f Is Nothing Then Return
        ' The connection sits in a shared member and would outlive the form. Closing it hands it
        ' back to the pool, which the next NowaBaza clears before the drop.
        If Form1.GTStruct.SqlConn IsNot Nothing Then Form1.GTStruct.SqlConn.Close()
        f.Dispose()
        Application.DoEvents()
    End Sub

    Private Sub zegar_Tick(sender As Object, e As EventArgs) Handles zegar.Tick
        ' Works on a copy of the list, because answering a dialog can close it and change
        ' OpenForms mid-walk.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' Add returns False for a form already in the set, so each dialog is logged and
            ' answered once. It is added before answering because an answer may open a nested
            ' dialog whose loop lets this handler run again.
            If f.Modal AndAlso f.Visible AndAlso obsluzone.Add(f) Then
                Dim pole As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Widziane.Add(f.Text & "|" & If(pole Is Nothing, "", CStr(pole.GetValue(f))))
                ' A dialog with no queued answer is logged and cancelled, and TearDown then fails
                ' the test with the whole log as its message.
                If odpowiedzi.Count = 0 Then
                    Widziane.Add("NIEOCZEKIWANE")
                    f.DialogResult = DialogResult.Cancel
                Else
                    Try
                        odpowiedzi.Dequeue()(f)
                    Catch ex As Exception
                        ' The prefix matches TearDown's StartsWith check, so an answer that
                        ' throws, such as Kontrolka not finding a control, also fails the test.
                        Widziane.Add("NIEOCZEKIWANE " & ex.ToString)
                    End Try
                End If
                ' Handles one dialog per tick; a dialog opened behind it is picked up on a later
                ' tick.
                Return
            End If
        Next
    End Sub

    ''' <summary>A private field, WithEvents control or property of an object.</summary>
    Public Function Pole(Of T)(ByVal o As Object, ByVal nazwa As String) As T
        Const f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
        ' Properties are tried first because a Visual Basic WithEvents variable is a property over
        ' a hidden field, so controls declared WithEvents are found here by their plain name.
        Dim p As PropertyInfo = o.GetType.GetProperty(nazwa, f)
        If p IsNot Nothing Then Return CType(p.GetValue(o), T)
        ' When the name is neither a property nor a field, GetField returns Nothing and this line
        ' throws.
        Return CType(o.GetType.GetField(nazwa, f).GetValue(o), T)
    End Function

    Public Function Wywolaj(ByVal o As Object, ByVal nazwa As String, ParamArray argumenty As Object()) As Object
        ' Shared methods are not searched, and an overloaded name makes GetMethod throw.
        Return o.GetType.GetMethod(nazwa, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(o, argumenty)
    End Function

    Public Function Siatka(ByVal f As Form1, ByVal nazwa As String) As DataGridView
        Return Pole(Of DataGridView)(f, nazwa)
    End Function

    Public Function Id(ByVal g As DataGridView) As List(Of Integer)
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToList
    End Function

    ''' <summary>Picks the employee in the main window's combo, by uz_id.</summary>
    Public Sub WybierzPracownika(ByVal f As Form1, ByVal uzId As Integer)
        ' Takes the row's position in pracownicy as the combo index, so the combo must list the
        ' rows in table order. Select(...)(0) throws when no row has that uz_id.
        Dim i As Integer = f.pracownicy.Rows.IndexOf(f.pracownicy.Select("uz_id = " & uzId)(0))
        Pole(Of ComboBox)(f, "mgx_combo").SelectedIndex = i
        Application.DoEvents()
    End Sub
End Module

Public Module PomocnikFormy
    ''' <summary>True when a dialog whose caption or text holds this was shown.</summary>
    Public Function Pokazano(ByVal tekst As String) As Boolean
        ' A substring match over whole entries, so text from either the caption or the message
        ' counts.
        Return Widziane.Any(Function(w) w.Contains(tekst))
    End Function

    ''' <summary>All four profilings on, as the program configuration leaves them, and the tabs set by the program.</summary>
    Public Sub WlaczWszystko(ByVal f As Form1)
        Form1.konf.VBool4 = True : Form1.konf.VBool5 = True : Form1.konf.VBool6 = True : Form1.konf.VBool7 = True
        ' The Object array becomes the ParamArray itself, so the method receives one Nothing
        ' argument; passing Nothing alone would make the whole argument list Nothing.
        Wywolaj(f, "SprawdzLicencjeUstawienia", New Object() {Nothing})
    End Sub

    Public Sub Zaznacz(ByVal g As DataGridView, ByVal idObiektu As Integer)
        g.ClearSelection()
        ' Clearing first leaves only this row selected; First throws when no row has that id.
        g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = idObiektu).Selected = True
    End Sub

    ''' <summary>Clicks a button of the main window, its tab page chosen first as a user does.</summary>
    Public Sub Kliknij(ByVal f As Form1, ByVal przycisk As String)
        Dim b As Button = Pole(Of Button)(f, przycisk)
        Dim c As Control = b.Parent
        While c IsNot Nothing AndAlso Not TypeOf c Is TabPage
            c = c.Parent
        End While
        ' A button on a tab page that is not selected is not visible, and PerformClick only clicks
        ' a button that can be selected, so without this step the click would do nothing.
        If c IsNot Nothing Then Pole(Of TabControl)(f, "tbc").SelectedTab = CType(c, TabPage)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    Public Sub Menu(ByVal f As Form1, ByVal pozycja As String)
        Pole(Of ToolStripMenuItem)(f, pozycja).PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Definicja(ByVal procedura As String) As String
        ' CStr throws on DBNull, so asking for a procedure that does not exist raises an exception
        ' rather than returning Nothing.
        Return CStr(Wartosc("SELECT OBJECT_DEFINITION(OBJECT_ID('dbo." & procedura & "'))"))
    End Function

    ''' <summary>Ticks the given employees in the employee picker, then OK or cancel.</summary>
    Public Function WybierzWPickerze(ByVal zatwierdz As Boolean, ParamArray uzIds As Integer()) As Action(Of Form)
        Return Sub(w)
                   Dim g As DataGridView = Kontrolka(Of DataGridView)(w, "dgvDanePrac")
                   For Each r As DataGridViewRow In g.Rows
                       If uzIds.Contains(CInt(r.Cells(0).Value)) Then
                           ' Making the tick cell current first means the row being changed is
                           ' also the grid's current row.
                           g.CurrentCell = r.Cells(1)
                           r.Cells(1).Value = True
                       End If
                   Next
                   Kontrolka(Of Button)(w, If(zatwierdz, "bt_ok", "bt_anuluj")).PerformClick()
               End Sub
    End Function
End Module

Public Module PomocnikKontrolek
    Public Function Ch(ByVal f As Form1, ByVal nazwa As String) As CheckBox
        Return Pole(Of CheckBox)(f, nazwa)
    End Function

    Public Function Num(ByVal f As Form1, ByVal nazwa As String) As NumericUpDown
        Return Pole(Of NumericUpDown)(f, nazwa)
    End Function
End Module

''' <summary>Each test starts on a fresh copy of the seeded GT database and ends with the program closed.</summary>
Public MustInherit Class TestFormy
    ''' <summary>
    ''' Set by each test through Uruchom. It stays Nothing if the test fails before starting the
    ''' program, which Zamknij allows.
    ''' </summary>
    Protected f As Form1

    <SetUp>
    Public Sub Przygotuj()
        NowaBaza()
    End Sub

    <TearDown>
    Public Sub Sprzatnij()
        ' The program is closed before the log check, so it is gone even when that check fails.
        Zamknij(f)
        f = Nothing
        Assert.That(Widziane, Has.None.StartsWith("NIEOCZEKIWANE"), String.Join(" / ", Widziane))
    End Sub
End Class
