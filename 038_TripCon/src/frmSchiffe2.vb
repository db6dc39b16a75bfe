' Declares the controls and state fields of a Windows Forms dialog as one part of a partial class.
' The constructor builds the control tree through InitializeComponent. Dispose releases the
' designer's component container before handing off to the base form. The private flags, stream
' and lists declared here are shared by every part of the class.
Imports TripCon.CommonStaticFunctions.General
Imports TripCon.CommonStaticFunctions.General.colTitles
Imports TripCon.Classes
Imports OBLEVIO.Common
Imports TripCon.CommonStaticFunctions.VB6
Imports OBLEVIO.DBConnector.def

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSchiffe2
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses anywhere in the partial class bind to these controls.
    ''' Assigning a new instance to a field moves those handlers from the old control to the new
    ''' one.
    ''' </summary>
    Friend WithEvents btn_AntriebAdd As OBLEVIO.OfficeButton
    Friend WithEvents btn_EquipRemove As OBLEVIO.OfficeButton
    Friend WithEvents btn_EquipAdd As OBLEVIO.OfficeButton
    Friend WithEvents btn_TankRemove As OBLEVIO.OfficeButton
    Friend WithEvents btn_TankAdd As OBLEVIO.OfficeButton
    Friend WithEvents btn_AkkuRemove As OBLEVIO.OfficeButton
    Friend WithEvents btn_AkkuAdd As OBLEVIO.OfficeButton
    Friend WithEvents lst_Akkus As OBLEVIO.fbListBox
    Friend WithEvents lst_AkkuType As OBLEVIO.fbComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gbx_Schiff As OBLEVIO.fbGroupBox
    Friend WithEvents btn_Abort As System.Windows.Forms.Button
    Friend WithEvents TTip As System.Windows.Forms.ToolTip
    Friend WithEvents lbl_Volumen As System.Windows.Forms.Label
    Friend WithEvents lbl_Capacity As System.Windows.Forms.Label
    Friend WithEvents btn_AddNewAntrieb As System.Windows.Forms.Button
    Friend WithEvents btn_AddNewAkku As System.Windows.Forms.Button
    Friend WithEvents btn_AddNewTank As System.Windows.Forms.Button
    Friend WithEvents btn_AddNewEquipment As System.Windows.Forms.Button
    Friend WithEvents edt_MMSI As System.Windows.Forms.TextBox
    Friend WithEvents edt_PortOfRegistry As System.Windows.Forms.TextBox
    Friend WithEvents edt_CallSign As System.Windows.Forms.TextBox
    Friend WithEvents edt_FlagOf As System.Windows.Forms.TextBox
    Friend WithEvents lbl_MMSI As System.Windows.Forms.Label
    Friend WithEvents lbl_PortOfRegistry As System.Windows.Forms.Label
    Friend WithEvents lbl_CallSign As System.Windows.Forms.Label
    Friend WithEvents lbl_FlagOf As System.Windows.Forms.Label
    Friend WithEvents btn_Schiffsfoto As System.Windows.Forms.Button
    Friend WithEvents edt_Shipname As System.Windows.Forms.TextBox
    Friend WithEvents pnl_ShipOptions As System.Windows.Forms.Panel
    Friend WithEvents pnl_Shipname As System.Windows.Forms.Panel
    Friend WithEvents lbl_Shipname As System.Windows.Forms.Label
    Friend WithEvents btn_Refueling As System.Windows.Forms.Button
    Friend WithEvents edt_Keeltype As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Five DialogStyle fields are declared in one statement, and each keeps its type's default
    ''' value until code assigns it.
    ''' </summary>
    Private DlgStyle_Close, DlgStyle_Error, DlgStyle_SegelMotorCancel, DlgStyle_SaveOrNot, DlgStyle_DeleteOrNot As DialogStyle

    Private pLastTrip As OBLEVIO.DBConnector.def.DV_Trip
    Private pActiveShipID As Integer
    Private _MarkShip As Integer = -1

    Private mnu_MotorUnit As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' These items and the context menu are plain fields without WithEvents, so they stay Nothing
    ''' until assigned. Their events must be wired with AddHandler, not Handles.
    ''' </summary>
    Private it_Motor_PS, it_Motor_KW As System.Windows.Forms.ToolStripMenuItem
    Private _Changed As Boolean
    Private pInnerChange As Boolean
    Private _PicChanged As Boolean

    Private _Schiffsfoto As System.IO.MemoryStream

    Private _CloseAfterSave As Boolean
    Private _ErrorOnSave As Boolean

    Private lstAntriebType As List(Of DV_ParamValue)

    Private EditMode As Boolean = False
    Private FocusedObject As Object

    ''' <summary>
    ''' InitializeComponent must run before any other code uses the control fields, or those fields
    ''' are still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer created no container-backed components. When
        ' disposing is False, as on the finalizer path, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own window handle and child controls are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
