' Stand-in for the DevExpress WinForms controls that MobilEtiketMain's designer builds its screen
' from, which no registry here serves. Built on Windows Forms, with only the types and members the
' form uses: the grid is a DataGridView, lookups are combo boxes that show the display text and
' store the value.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.Utils
    Public Enum FormatType
        None
    End Enum

    Public Enum HorzAlignment
        [Default]
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Combo
    End Enum

    Public Class EditorButton
        ''' <summary>
        ''' The kind is ignored, while DevExpress's EditorButton keeps it as its Kind.
        ''' </summary>
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class

    Public Class LookUpColumnInfo
        ''' <summary>
        ''' Every argument is dropped; in DevExpress these choose the lookup's drop-down columns,
        ''' but here lists show only DisplayMember.
        ''' </summary>
        Public Sub New(fieldName As String, caption As String, Optional width As Integer = 20, Optional formatType As FormatType = FormatType.None,
                       Optional formatString As String = "", Optional visible As Boolean = True, Optional alignment As HorzAlignment = HorzAlignment.Default)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItem

        Public Property DataSource As Object
        Public Property DisplayMember As String
        Public Property ValueMember As String
        Public Property AutoHeight As Boolean
        Public ReadOnly Property Buttons As New List(Of EditorButton)
        Public ReadOnly Property Columns As New List(Of LookUpColumnInfo)

        Friend ReadOnly Property Satirlar As IEnumerable(Of DataRow)
            Get
                If DataSource Is Nothing Then Return New DataRow() {}
                Return CType(DataSource, DataTable).Rows.Cast(Of DataRow)()
            End Get
        End Property

        ''' <summary>
        ''' Display text of the row whose value has the same text as deger; Nothing when none has.
        ''' </summary>
        Friend Function Goster(deger As Object) As String
            Dim satir As DataRow = Satirlar.FirstOrDefault(Function(s) Convert.ToString(s(ValueMember)) = Convert.ToString(deger))
            Return If(satir Is Nothing, Nothing, Convert.ToString(satir(DisplayMember)))
        End Function

        ''' <summary>
        ''' Value of the first row showing metin; DBNull when none does.
        ''' </summary>
        Friend Function Deger(metin As Object) As Object
            Dim satir As DataRow = Satirlar.FirstOrDefault(Function(s) Convert.ToString(s(DisplayMember)) = Convert.ToString(metin))
            Return If(satir Is Nothing, DBNull.Value, satir(ValueMember))
        End Function
    End Class

    Public Class RepositoryItemSearchLookUpEdit
        Inherits RepositoryItemLookUpEdit

        Public Property NullText As String = ""
        Public Property PopupSizeable As Boolean
        Public Property View As GridView
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>
    ''' A Windows Forms Button, whereas DevExpress's SimpleButton is its own control, not derived
    ''' from Button.
    ''' </summary>
    Public Class SimpleButton
        Inherits Button
    End Class

    ''' <summary>
    ''' A location box: a drop-down list of the DataSource rows' DisplayMember. EditValue keeps what
    ''' code sets; a pick sets it to that row's ValueMember. TextChanged follows the shown text,
    ''' raised after EditValue holds the new value.
    ''' </summary>
    Public Class SearchLookUpEdit
        Inherits UserControl

        Public ReadOnly Property Properties As New RepositoryItemSearchLookUpEdit()
        ''' <summary>
        ''' A plain drop-down list takes the place of DevExpress's searchable popup grid, so
        ''' Properties.View and Columns go unused and there is no text search.
        ''' </summary>
        Private ReadOnly Liste As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList}
        Private Deger As Object

        Public Sub New()
            Controls.Add(Liste)
            AddHandler Liste.SelectionChangeCommitted, Sub() EditValue = Properties.Satirlar(Liste.SelectedIndex)(Properties.ValueMember)
        End Sub

        Public Property EditValue As Object
            Get
                Return Deger
            End Get
            Set(value As Object)
                Deger = value
                Doldur()
                Text = If(Properties.Goster(value), Properties.NullText)
            End Set
        End Property

        Private Sub Doldur()
            Liste.Items.Clear()
            Liste.Items.AddRange(Properties.Satirlar.Select(Function(s) Convert.ToString(s(Properties.DisplayMember))).ToArray())
            Liste.SelectedIndex = Properties.Satirlar.ToList().FindIndex(Function(s) Convert.ToString(s(Properties.ValueMember)) = Convert.ToString(Deger))
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
    End Class

    Public Class GridColumn
        Public Property Name As String
        Public Property Caption As String
        Public Property FieldName As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property OptionsColumn As New OptionsColumn()
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String
        Public Property GridControl As GridControl

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        RowFocus
    End Enum

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
    End Class

    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    Public Class GridView
        Inherits BaseView

        Public ReadOnly Property Columns As New List(Of GridColumn)
        Public ReadOnly Property OptionsView As New GridOptionsView()
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection()
        Public Property FocusRectStyle As DrawFocusRectStyle

        Public ReadOnly Property RowCount As Integer
            Get
                ' Counts every bound row; DevExpress counts the rows the view shows after
                ' filtering and grouping.
                Return GridControl.Satirlar.Count
            End Get
        End Property

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            ' An out-of-range handle throws here, whereas DevExpress returns Nothing for an
            ' invalid handle.
            Return GridControl.Satirlar(rowHandle)
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    ''' <summary>
    ''' Shows the bound DataTable's rows with MainView's visible columns, in VisibleIndex order
    ''' under their captions. A lookup column shows the display text and writes the chosen row's
    ''' value back to the DataRow.
    ''' </summary>
    Public Class GridControl
        Inherits DataGridView

        Public Property MainView As GridView
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property ViewCollection As New List(Of BaseView)
        Public ReadOnly Property EmbeddedNavigator As New Control()
        Friend ReadOnly Satirlar As New List(Of DataRow)
        Private Kaynak As Object
        Private Yukleniyor As Boolean

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
        End Sub

        Public Shadows Property DataSource As Object
            Get
                Return Kaynak
            End Get
            Set(value As Object)
                Kaynak = value
                Yukleniyor = True
                Rows.Clear()
                Columns.Clear()
                Satirlar.Clear()
                ' Columns are read from MainView only when DataSource is set, so later column
                ' changes show only after it is set again; DevExpress follows the view's columns
                ' as they change.
                For Each kolon As GridColumn In MainView.Columns.Where(Function(k) k.Visible).OrderBy(Function(k) k.VisibleIndex)
                    Dim lookup As RepositoryItemLookUpEdit = TryCast(kolon.ColumnEdit, RepositoryItemLookUpEdit)
                    Dim gc As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    If lookup IsNot Nothing Then
                        Dim secim As New DataGridViewComboBoxColumn()
                        secim.Items.AddRange(lookup.Satirlar.Select(Function(s) Convert.ToString(s(lookup.DisplayMember))).ToArray())
                        gc = secim
                    End If
                    gc.Name = kolon.FieldName
                    gc.HeaderText = kolon.Caption
                    gc.ReadOnly = Not kolon.OptionsColumn.AllowEdit
                    gc.Tag = kolon
                    Columns.Add(gc)
                Next
                ' Only a DataTable works here; DevExpress also binds DataViews, lists and other
                ' IList or IListSource sources.
                For Each satir As DataRow In CType(value, DataTable).Rows
                    Satirlar.Add(satir)
                    Rows.Add(Columns.Cast(Of DataGridViewColumn).Select(Function(c) Hucre(CType(c.Tag, GridColumn), satir)).ToArray())
                Next
                Yukleniyor = False
            End Set
        End Property

        Private Shared Function Hucre(kolon As GridColumn, satir As DataRow) As Object
            Dim lookup As RepositoryItemLookUpEdit = TryCast(kolon.ColumnEdit, RepositoryItemLookUpEdit)
            Return If(lookup Is Nothing, satir(kolon.FieldName), lookup.Goster(satir(kolon.FieldName)))
        End Function

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If IsCurrentCellDirty Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If Yukleniyor OrElse e.RowIndex < 0 Then Return
            Dim kolon As GridColumn = CType(Columns(e.ColumnIndex).Tag, GridColumn)
            Dim lookup As RepositoryItemLookUpEdit = TryCast(kolon.ColumnEdit, RepositoryItemLookUpEdit)
            Dim metin As Object = Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Satirlar(e.RowIndex)(kolon.FieldName) = If(lookup Is Nothing, metin, lookup.Deger(metin))
        End Sub
    End Class
End Namespace
