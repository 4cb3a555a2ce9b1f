' Partial form class that frees its designer components on disposal, builds its controls in the
' constructor, and keeps fields for data access, election data and print rows that its methods
' share.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class _06_異動者一覧
    Inherits ValroVio.帳票_Basis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on explicit disposal, not when disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so base cleanup still runs if freeing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Dim nTouyouKb As String '投票区分
    Dim nJyuriKb As String '受理区分(居、在、不
    Dim sinm As String


    Dim F_TEMP_TBL As String

    Dim mDatabase As clsOperateMDB '//データベースクラス
    Dim mAdapter As New OleDb.OleDbDataAdapter '//アダプター
    Dim mDataSet As New DataSet '//データセット
    Dim mDataTable As New DataTable '//データテーブル
    Dim mDataRow As DataRow '//データロー

    ''' <summary>
    ''' These are public and start empty, so callers can set them before the form uses them.
    ''' </summary>
    Public p_sDay As String = ""
    Public p_Zok As String = ""

    Dim SenkyoInfALL() As ElectionData '選挙区情報

    Private errorNo As Short

    Private PrintData() As 異動者

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
