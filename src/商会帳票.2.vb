' Partial half of a report form built on 帳票_Basis, holding the designer-made constructor and
' disposal, the button and save-dialog fields, and the report's own state fields used by the rest
' of the class.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 商会帳票
	Inherits ValroVio.帳票_Basis
#Region "Windows フォーム デザイナで生成されたコード "

	Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			' Placed in Finally so the base form is still disposed even when disposing the
			' components container throws.
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Command1 As ControlBasisButton
	Friend WithEvents _Command2_1 As ControlBasisButton
	Friend WithEvents _Command2_0 As ControlBasisButton
	Friend WithEvents SaveDlg As System.Windows.Forms.SaveFileDialog
	Friend WithEvents _Command2_2 As ControlBasisButton

#End Region

	Dim XLSName As String
    Dim SaveMode As Boolean = False
	Private rep_name As String
    Private MySql As String
    Public p_sDay As String = ""
	''' <summary>
	''' In VB, assigning Nothing to a Date gives Date.MinValue, not a null, so an unset value reads
	''' as that minimum date.
	''' </summary>
	Public p_sDayVal As Date = Nothing
	Public p_Zok As String = ""
    Private SenkyoInf As ElectionData()
    Private SenkyoInfALL As ElectionData()
    Private chk_sw As Byte
    Private errorNo As Short
    Private MukouData As 無効事由()
End Class
