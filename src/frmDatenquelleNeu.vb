' Holds the state and designer-declared controls of a Windows Forms dialog that builds SQL queries
' over address and contact-person data. The constants are Access/Jet SQL expression fragments
' (IIf, Switch, InStr) kept as text to be concatenated into query strings. The wizard-style fields
' track the current and last page.
Imports Outlook = Microsoft.Office.Interop.Outlook

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDatenquelleNeu
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    Private mAccessDatabase As String
    ''' <summary>
    ''' Paging starts at 1, and the last page starts equal to it.
    ''' </summary>
    Private mPage As Integer = 1
    Private mMaxPage As Integer = 1
    Private mMaxPanels As Integer = 7
    ''' <summary>
    ''' Defaults to the mcGeschaeftlich code, and mMailingart defaults to mcSerienbrief; VB resolves
    ''' these constants even though they are declared further down.
    ''' </summary>
    Private mAdressenart As String = mcGeschaeftlich
    Private mMailingart As String = mcSerienbrief
    Private mSQL As String = ""
    Private mSQLAusschluss As String = ""
    Private mAnredeformel As String = ""
    Private mAbfragebeschreibung As String = String.Empty
    Private mDDE As Boolean = False
    Private mKontaktpersonenInFirmen As Boolean = False

    Private Const mcGeschaeftlich As String = "GS"
    Private Const mcPersoenlich As String = "PS"
    Private Const mcPrivat As String = "PR"
    Private Const mcFirma As String = "FI"
    Private Const mcSerienbrief As String = "SB"
    Private Const mcSerienfax As String = "SF"
    Private Const mcSerienemail As String = "SE"

    '   Abfrageteile
    Private Const mcStraße_Postfach As String = " IIf(IsNull([ADRPLZPostfach]),[AdrStraße],IIf(Not IsNull([ADRPostfach]),'Postfach ' & [AdrPostfach])) "
    ''' <summary>
    ''' Prefers the postbox postal code whenever ADRPLZPostfach is filled, otherwise falls back to
    ''' the street postal code.
    ''' </summary>
    Private Const mcPLZ As String = " IIf(IsNull([ADRPLZPostfach]),[ADrPlzStraße],[AdrPlzPostfach]) "
    Private Const mcPLZ_Ort As String = " IIf(IsNull([ADRPLZPostfach]),[AdrPlzstraße] & ' ' & [AdrOrt],[ADRPLZPostfach] & ' ' & [AdrOrt]) "
    ''' <summary>
    ''' Yields Null for 'd' or 'deutschland' in any letter case, so only foreign countries produce a
    ''' value.
    ''' </summary>
    Private Const mcLandAdresse As String = " IIf(LCase([ADRLand])='d' Or LCase([AdrLand])='deutschland',Null,[ADRLand])  "
    Private Const mcLandPrivat As String = " IIf(LCase([KPPrivatLand])='d' Or LCase([KPPrivatLand])='deutschland',Null,[KPPrivatLand])  "
    Private Const mcFax As String = " IIf(IsNull([AdrTelefax]),Null,Trim([AdrVorwahl] & ' ' & [AdrTelefax])) "
    ''' <summary>
    ''' Reads the columns Titel and Laenge, so it only works in a query that also selects the
    ''' mcTitel and mcLaenge aliases.
    ''' </summary>
    Private Const mcGrussformel As String = " Switch([KPFunktionstitelInGrussformel]=0,Trim([Titel] & '' & Left([KPNachname],[Laenge])),  [KPFunktionstitelInGrussformel]=1,[KPAnredevorGrussformel],  [KPFunktionstitelInGrussformel]=2,[KPAnredevorGrussformel] & Space(1) & [KPNachname])"
    ''' <summary>
    ''' Laenge drops a trailing suffix: "Müller jr." has length 10, minus 4 gives 6, and Left
    ''' returns "Müller".
    ''' </summary>
    Private Const mcLaenge As String = "IIf(InStr([KPNachname],' jr.')>0   Or InStr([KPNachname],' jun.')>0 Or InStr([KPNachname],' sen.')>0,True,False)  AS Jr, Len([KPNachname])-IIf(InStr([KPNachname],' jr.')>0,4,  IIf(InStr([KPNachname],' jun.')>0 Or InStr([KPNachname],' sen.')>0,5,0))  AS Laenge "
    Private Const mcTitel As String = "IIf(InStr([KPTitel],'Prof.')>0,'Professor ',  IIf(InStr([KPTitel],'Dr.')>0,'Dr. ')) AS Titel "
    ''' <summary>
    ''' Without a company, the private fax is used; otherwise the person's fax is preferred over the
    ''' address fax, each prefixed by the area code.
    ''' </summary>
    Private Const mcFaxFirmaPerson As String = "IIF(IsNull(ADRFirma1), KPPrivatTelefax, IIF(IsNull(KPTelefax),IIF(IsNull(ADRTelefax),   Null, TRIM(ADRVorwahl & ' ' & ADRTelefax)),TRIM(ADRVorwahl) & ' '  & KPTelefax))"
    Private Const mcSQLDelimiter As String = ", "
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents tboHinweisVerknuepfung As System.Windows.Forms.TextBox
    Friend WithEvents gboVerknüpfungsart As System.Windows.Forms.GroupBox
    Friend WithEvents rbtVerknuepfungUnd As System.Windows.Forms.RadioButton
    Friend WithEvents rbtVerknuepfungOder As System.Windows.Forms.RadioButton

End Class
