Partial Class frmSchiffe2
#Region "Windows Form Designer generated code "
    Inherits System.Windows.Forms.Form
    Friend WithEvents btn_NewShip As System.Windows.Forms.Button
    Friend WithEvents lbl_ShipType As System.Windows.Forms.Label
    Friend WithEvents edt_ShipType As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Equipment As System.Windows.Forms.Label
    Friend WithEvents lbl_Antrieb As System.Windows.Forms.Label
    Friend WithEvents edt_ShipNumber As System.Windows.Forms.TextBox
    Friend WithEvents lbl_DraftMax As System.Windows.Forms.Label
    Friend WithEvents lbl_Displace As System.Windows.Forms.Label
    Friend WithEvents edt_PassHeight As OBLEVIO.UnitEdit
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents edt_Displace As OBLEVIO.UnitEdit
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents lbl_KeelType As System.Windows.Forms.Label
    Friend WithEvents lst_Schiffe As System.Windows.Forms.ComboBox
    Friend WithEvents edt_WoA As OBLEVIO.UnitEdit
    Friend WithEvents lbl_PassHeight As System.Windows.Forms.Label
    Friend WithEvents edt_DraftMax As OBLEVIO.UnitEdit
    Friend WithEvents lbl_ShipNumber As System.Windows.Forms.Label
    Friend WithEvents lbl_LoA As System.Windows.Forms.Label
    Friend WithEvents edt_LoA As OBLEVIO.UnitEdit
    Friend WithEvents lbl_WoA As System.Windows.Forms.Label
    Friend WithEvents lst_AntriebType As System.Windows.Forms.ComboBox
    Friend WithEvents lst_EquipType As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Tanks As System.Windows.Forms.Label
    Friend WithEvents lbl_Akkus As System.Windows.Forms.Label
    Friend WithEvents edt_TankVol As OBLEVIO.UnitEdit
    Friend WithEvents edt_AkkuVol As OBLEVIO.UnitEdit
    Friend WithEvents ButtonPics As System.Windows.Forms.ImageList
    Friend WithEvents lst_TankType As OBLEVIO.fbComboBox
    Friend WithEvents lst_AddAntrieb As OBLEVIO.fbListBox
    Friend WithEvents lst_AddEquip As OBLEVIO.fbListBox
    Friend WithEvents lst_Antrieb As OBLEVIO.fbListBox
    Friend WithEvents lst_Equipment As OBLEVIO.fbListBox
    Friend WithEvents Err As System.Windows.Forms.ErrorProvider
    Friend WithEvents lst_Tanks As OBLEVIO.fbListBox
    Friend WithEvents edt_TransInstDepth As OBLEVIO.UnitEdit
    Friend WithEvents lbl_TransInstDepth As System.Windows.Forms.Label
    Friend WithEvents gbx_StatDat As OBLEVIO.fbGroupBox
    Friend WithEvents btn_Change As System.Windows.Forms.Button
    Friend WithEvents gbx_dynDat As OBLEVIO.fbGroupBox
    Friend WithEvents edt_CorrFactLog As OBLEVIO.UnitEdit
    Friend WithEvents lbl_CorrFactLog As System.Windows.Forms.Label
    Friend WithEvents gbx_Pool As OBLEVIO.fbGroupBox
    Friend WithEvents gbx_ShipName As OBLEVIO.fbGroupBox
    Friend WithEvents btn_AntriebRemove As OBLEVIO.OfficeButton
#End Region
End Class
