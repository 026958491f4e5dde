<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTributos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtGAREParcelaNotificação As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents GroupGNRE As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents ComboGNRECodReceita As System.Windows.Forms.ComboBox
    Friend WithEvents txtGNRENome As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtGNRETotal As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    ''' <summary>
    ''' As with GPS, GNRE holds fines and interest together in a single box.
    ''' </summary>
    Friend WithEvents txtGNREMultaJuros As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents txtGNREVrOutras As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents txtGNREValor As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txtGNREVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtGNREReferência As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txtGNRECNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label

#Region "Atributos"
    ''' <summary>
    ''' Dim at class level makes these fields Private, so unlike the Friend controls above, only
    ''' this form's own code can reach them. The two models start as Nothing until some member of
    ''' the class assigns them.
    ''' </summary>
    Dim oTributos As New BLL.Tributos
    ''' <summary>
    ''' Inside this class an unqualified Tributos refers to this field, not to a type, so code here
    ''' must write Model.Tributos or BLL.Tributos to reach the types themselves.
    ''' </summary>
    Dim Tributos As Model.Tributos
    Dim Oempresas As New BLL.Empresa
    Dim empresas As Model.Empresa
    Private meulog As MeuLog
#End Region
End Class
