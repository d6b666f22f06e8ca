' Stand-in for DevExpress: the editors of DevExpress.XtraEditors (buttons, labels, text, memo,
' combo, date, spin, look-up and picture editors), each on the plain WinForms control it matches.
' EditValue and the change events work whether the user or the code changes the value.

Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Enum ImageAlignToText
        None
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    Public Enum ImageLocation
        [Default]
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    Public Enum FindMode
        [Default]
        Always
        FindClick
    End Enum

    ''' <summary>Image settings of a SimpleButton, passed on to the WinForms button.</summary>
    Public Class SimpleButtonImageOptions
        Private ReadOnly _owner As ButtonBase
        Private _align As ImageAlignToText
        Private _location As ImageLocation

        Friend Sub New(owner As ButtonBase)
            _owner = owner
        End Sub

        Public Property Image As Image
            Get
                Return _owner.Image
            End Get
            Set(value As Image)
                _owner.Image = value
                Apply()
            End Set
        End Property

        Public Property ImageToTextAlignment As ImageAlignToText
            Get
                Return _align
            End Get
            Set(value As ImageAlignToText)
                _align = value
                Apply()
            End Set
        End Property

        Public Property Location As ImageLocation
            Get
                Return _location
            End Get
            Set(value As ImageLocation)
                _location = value
                Apply()
            End Set
        End Property

        Private Sub Apply()
            Select Case _align
                Case ImageAlignToText.TopLeft, ImageAlignToText.TopCenter, ImageAlignToText.TopRight
                    _owner.TextImageRelation = TextImageRelation.ImageAboveText
                Case ImageAlignToText.BottomLeft, ImageAlignToText.BottomCenter, ImageAlignToText.BottomRight
                    _owner.TextImageRelation = TextImageRelation.TextAboveImage
                Case ImageAlignToText.RightTop, ImageAlignToText.RightCenter, ImageAlignToText.RightBottom
                    _owner.TextImageRelation = TextImageRelation.TextBeforeImage
                Case Else
                    _owner.TextImageRelation = If(_location = ImageLocation.MiddleCenter OrElse String.IsNullOrEmpty(_owner.Text),
                                                  TextImageRelation.Overlay, TextImageRelation.ImageBeforeText)
            End Select
            _owner.ImageAlign = ContentAlignment.MiddleCenter
        End Sub
    End Class

    ''' <summary>A push button (Button) with a tool tip, appearance and image options.</summary>
    Public Class SimpleButton
        Inherits Button

        Private Shared _tips As ToolTip
        Private _toolTip As String = ""
        Private _style As BorderStyles
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        ''' <summary>
        ''' Only stored; a DevExpress style controller would set this button's look.
        ''' </summary>
        Public Property StyleController As Object

        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
            AddHandler Appearance.Changed, AddressOf ApplyAppearance
        End Sub

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                If _tips Is Nothing Then _tips = New ToolTip()
                _tips.SetToolTip(Me, _toolTip)
            End Set
        End Property

        Public Property ButtonStyle As BorderStyles
            Get
                Return _style
            End Get
            Set(value As BorderStyles)
                _style = value
                FlatStyle = If(value = BorderStyles.UltraFlat OrElse value = BorderStyles.HotFlat OrElse value = BorderStyles.Flat, FlatStyle.Flat, FlatStyle.Standard)
            End Set
        End Property

        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            Appearance.ApplyTo(Me)
            If Appearance.Options.UseTextOptions Then
                Select Case Appearance.TextOptions.VAlignment
                    Case VertAlignment.Top : TextAlign = ContentAlignment.TopCenter
                    Case VertAlignment.Bottom : TextAlign = ContentAlignment.BottomCenter
                    Case Else : TextAlign = ContentAlignment.MiddleCenter
                End Select
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A toggle button (CheckBox drawn as a button). Buttons of one parent that share a
    ''' GroupIndex of 0 or more act as a radio group: clicking one checks it and clears the others.
    ''' </summary>
    Public Class CheckButton
        Inherits CheckBox

        Public Property GroupIndex As Integer = -1

        Public Sub New()
            MyBase.Appearance = System.Windows.Forms.Appearance.Button
            AutoCheck = False
            TextAlign = ContentAlignment.MiddleCenter
        End Sub

        ''' <summary>Does what a user's click does: applies the check, then raises Click.</summary>
        Public Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If GroupIndex < 0 Then
                Checked = Not Checked
            ElseIf Not Checked Then
                Checked = True
            End If
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If Checked AndAlso GroupIndex >= 0 AndAlso Parent IsNot Nothing Then
                For Each c As Control In Parent.Controls
                    Dim other = TryCast(c, CheckButton)
                    If other IsNot Nothing AndAlso other IsNot Me AndAlso other.GroupIndex = GroupIndex Then other.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label

        Public ReadOnly Property Appearance As New AppearanceObject()

        Public Sub New()
            AutoSize = True
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>A one-line text editor (TextBox); EditValue is its text.</summary>
    Public Class TextEdit
        Inherits TextBox

        Private ReadOnly _props As RepositoryItemTextEdit
        Public Property MenuManager As Object
        ''' <summary>
        ''' MenuManager and StyleController are only stored; in DevExpress a style controller
        ''' supplies the editor's appearance and border style, which does not happen here.
        ''' </summary>
        Public Property StyleController As Object
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Protected Sub New(settings As RepositoryItemTextEdit)
            _props = settings
            settings.Changed = AddressOf ApplyProperties
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _props
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub

        Protected Overridable Sub ApplyProperties()
            MyBase.ReadOnly = _props.ReadOnly
            MyBase.BorderStyle = If(_props.BorderStyle = BorderStyles.NoBorder, BorderStyle.None, BorderStyle.Fixed3D)
            _props.Appearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>A multi-line text editor with a vertical scroll bar.</summary>
    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            MyBase.New(New RepositoryItemMemoEdit())
            Multiline = True
            WordWrap = True
            AcceptsReturn = True
            MyBase.ScrollBars = ScrollBars.Vertical
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property

        Protected Overrides Sub ApplyProperties()
            MyBase.ApplyProperties()
            MyBase.ScrollBars = Properties.ScrollBars
        End Sub
    End Class

    ''' <summary>A drop-down list (ComboBox) filled from Properties.Items.</summary>
    Public Class ComboBoxEdit
        Inherits ComboBox

        Public ReadOnly Property Properties As New RepositoryItemComboBox()

        Public Sub New()
            ' DropDownList lets the user pick only listed items, while a DevExpress ComboBoxEdit
            ' by default also accepts typed text not in the list; AutoComplete is not applied
            ' either.
            DropDownStyle = ComboBoxStyle.DropDownList
            Properties.Changed = AddressOf ApplyProperties
        End Sub

        Private Sub ApplyProperties()
            If Not Properties.Items.SequenceEqual(MyBase.Items.Cast(Of Object)()) Then
                MyBase.Items.Clear()
                MyBase.Items.AddRange(Properties.Items.ToArray())
            End If
            MaxDropDownItems = Math.Max(1, Math.Min(100, Properties.DropDownRows))
        End Sub

    End Class

    ''' <summary>
    ''' A date editor (DateTimePicker). EditValue is a Date or Nothing (shown blank); DateTime
    ''' reads it as a Date. Both change events follow every change, also those made in code.
    ''' </summary>
    Public Class DateEdit
        Inherits DateTimePicker

        Private _value As Object
        Private _setting As Boolean
        ''' <summary>
        ''' Properties is never hooked to the picker, so settings such as ReadOnly or BorderStyle
        ''' have no effect, unlike DevExpress, where they change the editor.
        ''' </summary>
        Public ReadOnly Property Properties As New RepositoryItemDateEdit()
        Public Event EditValueChanged As EventHandler
        Public Event DateTimeChanged As EventHandler

        Public Sub New()
            Format = DateTimePickerFormat.Custom
            CustomFormat = " "
        End Sub

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value).Trim() = "") Then value = Nothing
                If value IsNot Nothing Then value = CDate(value)
                If Equals(value, _value) Then Return
                _value = value
                _setting = True
                Try
                    If value Is Nothing Then
                        Format = DateTimePickerFormat.Custom
                        CustomFormat = " "
                    Else
                        Dim d As Date = CDate(value)
                        If d < MinDate Then d = MinDate
                        If d > MaxDate Then d = MaxDate
                        MyBase.Value = d
                        Format = DateTimePickerFormat.Short
                    End If
                Finally
                    _setting = False
                End Try
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                RaiseEvent DateTimeChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property DateTime As Date
            Get
                Return If(_value Is Nothing, Date.MinValue, CDate(_value))
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            If Not _setting Then EditValue = MyBase.Value
        End Sub
    End Class

    ''' <summary>
    ''' A number editor (NumericUpDown). A value set in code outside MinValue..MaxValue is kept,
    ''' not refused: the range widens to hold it. The spin buttons, the user's input, stay within
    ''' MinValue..MaxValue. EditValue also takes text ("2024").
    ''' </summary>
    Public Class SpinEdit
        Inherits NumericUpDown

        ''' <summary>
        ''' ApplyRange reacts only to MinValue and MaxValue; ReadOnly and the other settings on
        ''' Properties are not applied, unlike DevExpress.
        ''' </summary>
        Public ReadOnly Property Properties As New RepositoryItemSpinEdit()

        Public Sub New()
            Properties.Changed = AddressOf ApplyRange
            ApplyRange()
        End Sub

        ' MinValue and MaxValue both 0 set no range.
        Private ReadOnly Property Bounded As Boolean
            Get
                Return Properties.MinValue <> 0D OrElse Properties.MaxValue <> 0D
            End Get
        End Property

        Private Sub ApplyRange()
            Dim lo As Decimal = Properties.MinValue, hi As Decimal = Properties.MaxValue
            If Not Bounded Then
                lo = -999999999D
                hi = 999999999D
            End If
            Dim v = MyBase.Value
            MyBase.Maximum = Math.Max(Math.Max(hi, lo), v)
            MyBase.Minimum = Math.Min(lo, v)
        End Sub

        Public Overrides Sub UpButton()
            If Bounded AndAlso MyBase.Value + Increment > Properties.MaxValue Then Return
            MyBase.UpButton()
        End Sub

        Public Overrides Sub DownButton()
            If Bounded AndAlso MyBase.Value - Increment < Properties.MinValue Then Return
            MyBase.DownButton()
        End Sub

        Public Shadows Property Value As Decimal
            Get
                Return MyBase.Value
            End Get
            Set(v As Decimal)
                If v > MyBase.Maximum Then MyBase.Maximum = v
                If v < MyBase.Minimum Then MyBase.Minimum = v
                MyBase.Value = v
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                Value = If(v Is Nothing OrElse TypeOf v Is DBNull, 0D, CDec(v))
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A look-up editor (drop-down list) over Properties.DataSource: it shows DisplayMember and
    ''' its EditValue is the ValueMember of the chosen row. ItemIndex selects by position.
    ''' </summary>
    Public Class LookUpEdit
        Inherits ComboBox

        Private ReadOnly _values As New List(Of Object)
        Private _boundTo As Object
        Private _value As Object
        Private _setting As Boolean
        ''' <summary>
        ''' Only the data source, display and value members and ForceInitialize are used; ReadOnly
        ''' and the column settings have no effect here, unlike DevExpress.
        ''' </summary>
        Public ReadOnly Property Properties As New RepositoryItemLookUpEditProperties()
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Properties.Changed = AddressOf Rebind
        End Sub

        Private Shared Function Field(row As Object, name As String) As Object
            If String.IsNullOrEmpty(name) OrElse row Is Nothing Then Return row
            Dim pd = TypeDescriptor.GetProperties(row).Find(name, True)
            Return If(pd Is Nothing, Nothing, pd.GetValue(row))
        End Function

        Private Sub Rebind()
            _boundTo = Properties.DataSource
            Dim src As Object = _boundTo
            If TypeOf src Is IListSource Then src = DirectCast(src, IListSource).GetList()
            _setting = True
            Try
                MyBase.Items.Clear()
                _values.Clear()
                If TypeOf src Is IEnumerable Then
                    Dim shown = If(String.IsNullOrEmpty(Properties.DisplayMember), Properties.ValueMember, Properties.DisplayMember)
                    For Each row In DirectCast(src, IEnumerable)
                        _values.Add(Field(row, Properties.ValueMember))
                        MyBase.Items.Add(Convert.ToString(Field(row, shown)))
                    Next
                End If
                SelectedIndex = IndexOfValue(_value)
            Finally
                _setting = False
            End Try
        End Sub

        Private Sub EnsureBound()
            If Properties.DataSource IsNot _boundTo Then Rebind()
        End Sub

        Private Function IndexOfValue(v As Object) As Integer
            If v Is Nothing Then Return -1
            For i = 0 To _values.Count - 1
                If Equals(_values(i), v) OrElse (_values(i) IsNot Nothing AndAlso _values(i).ToString() = v.ToString()) Then Return i
            Next
            Return -1
        End Function

        Public Property ItemIndex As Integer
            Get
                EnsureBound()
                Return SelectedIndex
            End Get
            Set(value As Integer)
                EnsureBound()
                SelectedIndex = If(value < MyBase.Items.Count, value, -1)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                EnsureBound()
                _setting = True
                Try
                    SelectedIndex = IndexOfValue(value)
                Finally
                    _setting = False
                End Try
                If Not Equals(_value, value) Then
                    _value = value
                    RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            EnsureBound()
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            EnsureBound()
            MyBase.OnDropDown(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _setting Then Return
            Dim v = If(SelectedIndex >= 0 AndAlso SelectedIndex < _values.Count, _values(SelectedIndex), Nothing)
            If Not Equals(_value, v) Then
                _value = v
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End If
        End Sub
    End Class

    ''' <summary>An image viewer (PictureBox); EditValue takes an Image or image bytes.</summary>
    Public Class PictureEdit
        Inherits PictureBox

        Public ReadOnly Property Properties As New RepositoryItemPictureEdit()
        Public Property MenuManager As Object
        Public Property StyleController As Object

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
            BorderStyle = BorderStyle.FixedSingle
            Properties.Changed = AddressOf ApplyProperties
        End Sub

        Private Sub ApplyProperties()
            Properties.Appearance.ApplyTo(Me)
            BorderStyle = If(Properties.BorderStyle = BorderStyles.NoBorder, BorderStyle.None, BorderStyle.FixedSingle)
        End Sub

        Public Property EditValue As Object
            Get
                Return Image
            End Get
            Set(value As Object)
                If TypeOf value Is Byte() Then
                    Image = Image.FromStream(New MemoryStream(DirectCast(value, Byte())))
                Else
                    Image = TryCast(value, Image)
                End If
            End Set
        End Property
    End Class

    ''' <summary>Message boxes; the look-and-feel argument is ignored.</summary>
    Public NotInheritable Class XtraMessageBox
        Private Sub New()
        End Sub

        Public Shared Function Show(lookAndFeel As Global.DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
    End Class

End Namespace
