' Declares, as a part of the FormJoint partial class, the Windows Forms controls it keeps as
' fields: list boxes, a tab page, a data grid, buttons, image lists, labels, text boxes, group
' boxes, radio buttons, combo boxes, a check box and a picture box. There is no logic here; each
' field is Friend and WithEvents, so other code in the assembly can read it, and Handles clauses
' on the class can bind to its events.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Translators
Imports System.Drawing.Drawing2D
Imports Bluebit.MatrixLibrary
Imports Ixvalio.My.Resources
Imports EsportaDati
Imports DTG

Partial Public Class FormJoint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one of them moves every
    ''' Handles binding from the old object to the new one, and assigning Nothing drops them.
    ''' </summary>
    Friend WithEvents lst_piePil As System.Windows.Forms.ListBox
    Friend WithEvents lst_piePilCLONE As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents T4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A grid whose two columns are declared below. Text box cells hold their values as objects, so
    ''' reading them as numbers needs a conversion.
    ''' </summary>
    Friend WithEvents DGW_speciali_1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    ''' <summary>
    ''' Image lists only store images. A control displays one of them only when it is given the list
    ''' and an index or key.
    ''' </summary>
    Friend WithEvents iml_pulsanti3D As System.Windows.Forms.ImageList
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Label409 As System.Windows.Forms.Label
    Friend WithEvents Label456 As System.Windows.Forms.Label
    Friend WithEvents txt_P1_MxyPartecipazione As System.Windows.Forms.TextBox
    Friend WithEvents txt_P1_Tx As System.Windows.Forms.TextBox
    Friend WithEvents Label457 As System.Windows.Forms.Label
    Friend WithEvents Label458 As System.Windows.Forms.Label
    Friend WithEvents Label459 As System.Windows.Forms.Label
    Friend WithEvents Label460 As System.Windows.Forms.Label
    Friend WithEvents Label461 As System.Windows.Forms.Label
    Friend WithEvents Label462 As System.Windows.Forms.Label
    Friend WithEvents Label463 As System.Windows.Forms.Label
    Friend WithEvents Label464 As System.Windows.Forms.Label
    Friend WithEvents lbl_x2 As System.Windows.Forms.Label
    Friend WithEvents grp_vitiTFcorr2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons that share one container are mutually exclusive by default, so checking one
    ''' clears the others in that container.
    ''' </summary>
    Friend WithEvents chk_VGxconn_d2 As System.Windows.Forms.RadioButton
    Friend WithEvents Iml_iconeTF As System.Windows.Forms.ImageList
    Friend WithEvents chk_VGxconn_d1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label465 As System.Windows.Forms.Label
    Friend WithEvents lbl_vitiTFcorrLunghSeparatore As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its prefix this field is a TextBox, not a Label, so code must use it as a TextBox,
    ''' for example through its Text and ReadOnly properties.
    ''' </summary>
    Friend WithEvents lbl_vitiTFcorrLunghMax As System.Windows.Forms.TextBox
    Friend WithEvents Label466 As System.Windows.Forms.Label
    Friend WithEvents lbl_vitiTFcorr6 As System.Windows.Forms.Label
    Friend WithEvents txt_vitiTFcorrAngoloSec2 As System.Windows.Forms.TextBox
    Friend WithEvents grp_vitiTFcorr1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_VTF_posViti As System.Windows.Forms.ComboBox
    Friend WithEvents chk_VGxconn_3 As System.Windows.Forms.RadioButton
    Friend WithEvents chk_VGxconn_2 As System.Windows.Forms.RadioButton
    Friend WithEvents chk_VGxconn_1 As System.Windows.Forms.RadioButton
    Friend WithEvents grp_vitiTFcorr3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_vitiTFazienda As System.Windows.Forms.ComboBox
    Friend WithEvents Label477 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the radio buttons, a check box toggles on its own and is not tied to any other
    ''' control.
    ''' </summary>
    Friend WithEvents chk_vitiTFcorrPreforo As System.Windows.Forms.CheckBox
    Friend WithEvents Label467 As System.Windows.Forms.Label
    Friend WithEvents cmb_vitiTFcorr As System.Windows.Forms.ComboBox
    Friend WithEvents pbx_vitiTFcorr As System.Windows.Forms.PictureBox
    Friend WithEvents Label468 As System.Windows.Forms.Label
    Friend WithEvents lbl_vitiTFcorr10 As System.Windows.Forms.Label
    Friend WithEvents Label469 As System.Windows.Forms.Label
    Friend WithEvents txt_vitiTFcorrDtesta As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A list box exposes its selection through SelectedIndex, which is -1 when nothing is
    ''' selected.
    ''' </summary>
    Friend WithEvents lsb_vitiTFcorr As System.Windows.Forms.ListBox
    Friend WithEvents txt_vitiTFcorrLunghezza As System.Windows.Forms.TextBox
    Friend WithEvents lbl_vitiTFcorrDescrizioneVite As System.Windows.Forms.Label
    Friend WithEvents txt_vitiTFcorrGambo As System.Windows.Forms.TextBox
    Friend WithEvents txt_vitiTFcorrNocciolo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_vitiTFcorr11 As System.Windows.Forms.Label
    Friend WithEvents lbl_vitiTFcorr15 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Text property of these boxes is always a String, so any numeric use must parse it and
    ''' handle empty or malformed input.
    ''' </summary>
    Friend WithEvents txt_vitiTFcorrLfiletto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_vitiTFcorr14 As System.Windows.Forms.Label
    Friend WithEvents txt_vitiTFcorrFiletto As System.Windows.Forms.TextBox
End Class
