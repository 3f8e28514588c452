' Declares, as part of the form's partial class, the control fields for one group of inputs and
' outputs, plus three small value structures for grouped data. The controls are declared
' WithEvents so handlers elsewhere in the class can attach with Handles clauses. Nothing here
' creates or lays them out, so each stays Nothing until it is initialized.
Imports System.Math

Partial Public Class FormJoint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend makes these fields reachable from any code in the same assembly, not only from the
    ''' form.
    ''' </summary>
    Friend WithEvents txt_ParetiCL_nstrati As System.Windows.Forms.TextBox
    Friend WithEvents Label569 As System.Windows.Forms.Label
    Friend WithEvents pb_1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label576 As System.Windows.Forms.Label
    Friend WithEvents Label575 As System.Windows.Forms.Label
    Friend WithEvents Label573 As System.Windows.Forms.Label
    Friend WithEvents txt_parete_aliqSLU As System.Windows.Forms.TextBox
    Friend WithEvents Label572 As System.Windows.Forms.Label
    Friend WithEvents txt_parete_aliqSLV As System.Windows.Forms.TextBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_aliqCombMAX As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_aliqCombMIN As System.Windows.Forms.RadioButton
    Friend WithEvents Label542 As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage21 As System.Windows.Forms.TabPage
    Friend WithEvents Label491 As System.Windows.Forms.Label
    Friend WithEvents TabPage22 As System.Windows.Forms.TabPage
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents lbl_Parete_RIT3ancoranteL2YM As System.Windows.Forms.Label
    Friend WithEvents lbl_Parete_RIT3ancoranteL1YM As System.Windows.Forms.Label
    Friend WithEvents Label582 As System.Windows.Forms.Label
    Friend WithEvents Label583 As System.Windows.Forms.Label
    Friend WithEvents lbl_Parete_RIT3ancoranteL2Rk As System.Windows.Forms.Label
    Friend WithEvents Label585 As System.Windows.Forms.Label
    Friend WithEvents Label586 As System.Windows.Forms.Label
    Friend WithEvents lbl_Parete_RIT3ancoranteL1Rk As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label578 As System.Windows.Forms.Label
    Friend WithEvents cmb_PareteLegnoRadice As System.Windows.Forms.ComboBox
    Friend WithEvents Label577 As System.Windows.Forms.Label
    Friend WithEvents cmb_Pareti_hradice As System.Windows.Forms.ComboBox
    Friend WithEvents Label574 As System.Windows.Forms.Label
    Friend WithEvents Label579 As System.Windows.Forms.Label
    Friend WithEvents Label581 As System.Windows.Forms.Label
    Friend WithEvents Label580 As System.Windows.Forms.Label

    ''' <summary>
    ''' Holds eight Color fields in two sets of four; as a Structure it is copied on assignment, and
    ''' unset fields default to Color.Empty.
    ''' </summary>
    Structure struttura_colori

        Public bc1 As Color
        Public bc2 As Color
        Public bc3 As Color
        Public bc4 As Color
        Public fc1 As Color
        Public fc2 As Color
        Public fc3 As Color
        Public fc4 As Color

    End Structure

    ''' <summary>
    ''' Holds two Size values; a new instance has both at 0 by 0 until they are assigned.
    ''' </summary>
    Structure structFrm
        Dim open As Size
        Dim close As Size
    End Structure

    ''' <summary>
    ''' Bundles a Boolean result with a String so one return value can carry both; by default ret is
    ''' False and stringaritorno is Nothing.
    ''' </summary>
    Structure ritornoEcommento
        Dim ret As Boolean
        Dim stringaritorno As String
    End Structure


End Class
