' Declares the state fields and event-bound controls of the ProcuraNotas Windows Forms form;
' because the class is Partial, these members merge with any other Partial declaration of
' ProcuraNotas into one type.
Imports System.Xml
Imports System.Data.SqlClient

Imports System.Windows
Imports System.Diagnostics.Eventing.Reader

Imports System.Xml.XPath
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.ComboBox
Imports NotaFiscal.GerarPDF
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports JalleRa.WSClienteNfce

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' No initializer, so bllXmlNota is Nothing until assigned, and any member access before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Dim bllXmlNota As BllNFe.MontarNota
    Dim CaminhoXML As String


    ''' <summary>
    ''' A Decimal field starts at 0 until assigned.
    ''' </summary>
    Dim ws_imposto As Decimal
    ''' <summary>
    ''' String fields declared without an initializer start as Nothing, not as an empty string.
    ''' </summary>
    Dim ListaProcesso As String

    Dim Modelo As String
    Dim Receita As String

    ''' <summary>
    ''' WithEvents lets methods handle these controls' events with Handles clauses, and assigning a
    ''' new control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents BtnCancelar As System.Windows.Forms.Button
    Friend WithEvents BtnCorrigir As System.Windows.Forms.Button
    Friend WithEvents BtnInutilizar As System.Windows.Forms.Button
    Friend WithEvents ChkInutilizar As System.Windows.Forms.CheckBox
    Friend WithEvents TxtNumNota2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumNota1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GNRE As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ConferirXML As System.Windows.Forms.ToolStripButton
    Friend WithEvents BaixarXMLSiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopiarXMLDownloadsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirEventos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditarEvento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncluirEvento As System.Windows.Forms.ToolStripMenuItem

    Private components As System.ComponentModel.IContainer

End Class
