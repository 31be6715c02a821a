' Partial main form that holds the program's configuration constants, licence and demo settings,
' working data tables and the designer-declared controls. Shared fields are set up once for the
' type and are seen by every instance. Instance fields such as LicInfo and NowaWersja are built
' from them before the constructor body runs. The constructor then calls InitializeComponent, and
' Dispose frees the component container before handing off to the base form.
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports Wspolne_RALSAZA
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without a type, so under Option Strict Off it is an Object that holds a string.
    ''' </summary>
    Public NIPGwiazdki = "9999999999"

    ''Definicja Konfiguracji Programu -
    Public Shared WersjaUprawenien As Integer = Int(2502.26)       'Minimalna wersja uprawnień jaką mogą nadawać tego typu pliki licencyjne - liczona wg#(Rok*10000)+ (Miesiac * 100) + DZień
    ''' <summary>
    ''' Int drops the fraction, so this field and WersjaUprawenien both hold 2502, not a value built
    ''' from a full date.
    ''' </summary>
    Public Shared MinWersjaUprawenien As Integer = Int(2502.26)       'Minimalna wersja uprawnień jaką mogą nadawać tego typu pliki licencyjne - liczona wg#(Rok*10000)+ (Miesiac * 100) + DZień
    ''' <summary>
    ''' Matches the file name at the end of Reg_Proj_Update_Url.
    ''' </summary>
    Public Const Reg_Proj_XML As String = "ProfilowanieGrid"    'Nazwa pliku XML dla automatycznego wykrywania zmian wersji
    Public Const Reg_Proj_ObslugiwaneWersje As String = "Insert GT 1.22-1.83"
    Public Const Reg_Proj_Wersja As String = "2.502 26.02.2025 (Insert GT 1.22-1.83)"
    Public Const Reg_Proj_Wersja_Int As Integer = 250226
    Public Const Reg_Proj_MaxGTVersion As Integer = 8399  'Pozwala uniemożliwić uruchomienie danej wersji programu z nowszymi wersjami GT wymagami zmian w programie
    Public Const Reg_Proj_Update_Url As String = "https://updates.example/dane/AktualneWersje/ProfilowanieGrid.xml"

    Public Shared ProgramNumer As Byte = 7        'Program opisuje plik Content_var - Program Profilowania Grid
    ''' <summary>
    ''' Shared initializers run before any instance exists, so this constructor always gets
    ''' ProgramNumer 7 and MinWersjaUprawenien 2502.
    ''' </summary>
    Public LicInfo As New RALSAZALicense(ProgramNumer, MinWersjaUprawenien, Nothing, Nothing, -1)

    Public Shared Demo As Boolean = False         'prog dziala ze zdefiniowanymi ograniczeniami DEMO
    Public Shared Demo10dni As Boolean = False    'prog działa w trybie DEMO 10 dni
    Public Shared licNazwa As String = "Wersja DEMO"             'Nazwa pliku Licencyjnego
    Public Shared OkNip As String = "111-111-11-11"
    Public Shared BadNIP As String = ""
    Public Shared Licencja_Numer As Integer = 0
    Public Shared SerwisInsert As Boolean = False
    ''' <summary>
    ''' Two declarations share one line. Haslo_Serwis has no initializer, so it starts as Nothing,
    ''' while Login_Serwis starts as an empty string.
    ''' </summary>
    Public Shared Login_Serwis As String = "" : Public Shared Haslo_Serwis As String
    Public Shared demodata As Date = "2039/12/31"
    Public Shared Liczba_Stanowisk As Integer = 0
    ''' <summary>
    ''' As New with two names creates two separate DataTable instances, not one shared table.
    ''' </summary>
    Public pracownicy, pprac As New DataTable
    ''' <summary>
    ''' Each is a one-element array (upper bound 0) whose only slot is Nothing until it is assigned.
    ''' </summary>
    Public pmk1(0), pmk2(0) As DataColumn
    Public column1, column2 As DataColumn
    Public loaded As Boolean = False
    Public PracId As Integer = 0
    ''' <summary>
    ''' None of these tables is created here, so each is Nothing until code assigns it.
    ''' </summary>
    Public DtOpN, DtOpW, DtChN, DtChW, DtTwGrN, DtTwGrW, DtTwChN, DtTwChW As DataTable
    ''' <summary>
    ''' Starts True, so a form with no edits counts as saved.
    ''' </summary>
    Public zapisane As Boolean = True

    Public Shared SQLSkryptyTabeleWersja As New Skrypty_SQL(Nothing, -1, False, Nothing)
    Public Shared SQLSkryptyTabeleStale As New Skrypty_SQL(Nothing, -1, False, Nothing)
    ''' <summary>
    ''' The colon puts a third declaration on the same line. All three paths start empty.
    ''' </summary>
    Public SQLSkryptFileStaly As String = "", SQLSkryptFileWersje As String = "" : Public SQLSkryptKatalog As String = ""
    Public Shared WersjaDoPisania As Boolean = False
    ''' <summary>
    ''' Shared, so every Form1 instance works with this same structure object.
    ''' </summary>
    Public Shared GTStruct As New Wspolne_RALSAZA.StructBazaSQL_NonCOM
    ''' <summary>
    ''' No initializer, so it stays Nothing until it is assigned.
    ''' </summary>
    Public Shared konf As Konfiguracja_RALSAZA
    Public NowaWersja As New UpdateProgramVersion("", "", -1)

    ''' <summary>
    ''' Instance field initializers run before this body, so LicInfo and NowaWersja already exist
    ''' when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is disposed even if freeing the components
        ' throws.
        Try
            ' Components are freed only on an explicit Dispose call (disposing True), not during
            ' finalization, and only if the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new control to a field
    ''' moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents bt_KhChA_Usun As System.Windows.Forms.Button
    Friend WithEvents bt_KhChA_Dodaj As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lb_towarow As System.Windows.Forms.Label
    Friend WithEvents lb_slash2 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents bt_TwKopiuj As System.Windows.Forms.Button
    Friend WithEvents bt_TwGr_Usun As System.Windows.Forms.Button
    Friend WithEvents bt_TwGr_Dodaj As System.Windows.Forms.Button
    Friend WithEvents bt_TwGrA_Usun As System.Windows.Forms.Button
    Friend WithEvents bt_TwGrA_Dodaj As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents bt_TwChUsun As System.Windows.Forms.Button
    Friend WithEvents bt_TwChDodaj As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents bt_TwChA_Usun As System.Windows.Forms.Button
    Friend WithEvents bt_TwChA_Dodaj As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each NumericUpDown here is paired with a CheckBox that has the same suffix (FSFZ, ROZ, MAG,
    ''' ZKZD, ZST).
    ''' </summary>
    Friend WithEvents num_dni_FSFZ As System.Windows.Forms.NumericUpDown
    Friend WithEvents ch_dni_FSFZ As System.Windows.Forms.CheckBox
    Friend WithEvents lb_info_dni As System.Windows.Forms.Label
    Friend WithEvents num_dni_ROZ As NumericUpDown
    Friend WithEvents ch_dni_ROZ As CheckBox
    Friend WithEvents num_dni_MAG As NumericUpDown
    Friend WithEvents ch_dni_MAG As CheckBox
    Friend WithEvents num_dni_ZKZD As NumericUpDown
    Friend WithEvents ch_dni_ZKZD As CheckBox
    Friend WithEvents lb_WylaczoneKhOpiekun As Label
    Friend WithEvents lb_WylaczoneKhDni As Label
    Friend WithEvents lb_WylaczoneTw As Label
    Friend WithEvents num_dni_ZST As NumericUpDown
    Friend WithEvents ch_dni_ZST As CheckBox
    Friend WithEvents bt_dni_kopiujPRC As Button
    Friend WithEvents tb_wyst As TabPage
    Friend WithEvents bt_wyst_kopiujPRC As Button
    ''' <summary>
    ''' These CheckBoxes use the same suffixes as the ch_dni_ and num_dni_ controls, apart from the
    ''' missing NumericUpDown.
    ''' </summary>
    Friend WithEvents ch_wyst_ZST As CheckBox
    Friend WithEvents lb_WylaczoneKhWyst As Label
    Friend WithEvents ch_wyst_ROZ As CheckBox
    Friend WithEvents ch_wyst_MAG As CheckBox
    Friend WithEvents ch_wyst_ZKZD As CheckBox
    Friend WithEvents ch_wyst_FSFZ As CheckBox
    Friend WithEvents lb_info_wyst As Label
End Class
