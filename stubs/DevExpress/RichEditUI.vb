' Stand-in for DevExpress: the rich text editor's ribbon (DevExpress.XtraRichEdit.UI). The common
' commands (clipboard, bold/italic/underline/strike-out, font name, size and colour, text case,
' bullets, indent, alignment, find) work on the RichEditBarController's editor; the items for
' commands a RichTextBox lacks are not shown.

Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

Namespace DevExpress.XtraRichEdit.UI

    ''' <summary>Links the command items to the editor they act on.</summary>
    Public Class RichEditBarController
        Inherits Component
        Implements ISupportInitialize

        Friend Shared ReadOnly Owners As New Runtime.CompilerServices.ConditionalWeakTable(Of BarItem, RichEditBarController)
        Public ReadOnly Property BarItems As New ItemCollection(Of BarItem)()
        Public Property Control As RichEditControl

        Public Sub New()
            BarItems.Changed = Sub()
                                   For Each it In BarItems
                                       Owners.Remove(it)
                                       Owners.Add(it, Me)
                                   Next
                               End Sub
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>What each command item is called and does.</summary>
    Friend Module RichEditCommands
        Friend ReadOnly Captions As New Dictionary(Of String, String) From {
            {"PasteItem", "Pegar"}, {"CutItem", "Cortar"}, {"CopyItem", "Copiar"},
            {"ChangeFontNameItem", "Fuente"}, {"ChangeFontSizeItem", "Tamaño"},
            {"FontSizeIncreaseItem", "A+"}, {"FontSizeDecreaseItem", "A-"},
            {"ToggleFontBoldItem", "N"}, {"ToggleFontItalicItem", "K"}, {"ToggleFontUnderlineItem", "S"},
            {"ToggleFontStrikeoutItem", "abc"}, {"ChangeFontColorItem", "Color"}, {"ChangeTextCaseItem", "Aa"},
            {"MakeTextUpperCaseItem", "MAYÚSCULAS"}, {"MakeTextLowerCaseItem", "minúsculas"},
            {"CapitalizeEachWordCaseItem", "Cada Palabra"}, {"ToggleTextCaseItem", "iNVERTIR"},
            {"ClearFormattingItem", "Borrar formato"}, {"ToggleBulletedListItem", "Viñetas"},
            {"DecreaseIndentItem", "<<"}, {"IncreaseIndentItem", ">>"},
            {"ToggleParagraphAlignmentLeftItem", "Izquierda"}, {"ToggleParagraphAlignmentCenterItem", "Centro"},
            {"ToggleParagraphAlignmentRightItem", "Derecha"}, {"FindItem", "Buscar"}}

        Private Function Restyle(r As RichEditControl, size As Single, toggle As FontStyle) As Font
            Dim f = If(r.SelectionFont, r.Font)
            Return New Font(f.FontFamily, Math.Max(1.0F, size), f.Style Xor toggle)
        End Function

        Friend Sub Run(item As BarItem, Optional arg As String = Nothing)
            Dim owner As RichEditBarController = Nothing
            If Not RichEditBarController.Owners.TryGetValue(item, owner) OrElse owner.Control Is Nothing Then Return
            Dim r = owner.Control
            Dim size = If(r.SelectionFont, r.Font).SizeInPoints
            Select Case item.GetType().Name
                Case "PasteItem" : r.PasteClipboard()
                Case "CutItem" : r.Cut()
                Case "CopyItem" : r.Copy()
                Case "ChangeFontNameItem" : r.SelectionFont = New Font(arg, size, If(r.SelectionFont, r.Font).Style)
                Case "ChangeFontSizeItem" : r.SelectionFont = Restyle(r, CSng(Val(arg)), FontStyle.Regular)
                Case "FontSizeIncreaseItem" : r.SelectionFont = Restyle(r, size + 2, FontStyle.Regular)
                Case "FontSizeDecreaseItem" : r.SelectionFont = Restyle(r, size - 2, FontStyle.Regular)
                Case "ToggleFontBoldItem" : r.SelectionFont = Restyle(r, size, FontStyle.Bold)
                Case "ToggleFontItalicItem" : r.SelectionFont = Restyle(r, size, FontStyle.Italic)
                Case "ToggleFontUnderlineItem" : r.SelectionFont = Restyle(r, size, FontStyle.Underline)
                Case "ToggleFontStrikeoutItem" : r.SelectionFont = Restyle(r, size, FontStyle.Strikeout)
                Case "ChangeFontColorItem"
                    Using dlg As New ColorDialog() With {.Color = r.SelectionColor}
                        If dlg.ShowDialog() = DialogResult.OK Then r.SelectionColor = dlg.Color
                    End Using
                Case "MakeTextUpperCaseItem" : r.SelectedText = r.SelectedText.ToUpper()
                Case "MakeTextLowerCaseItem" : r.SelectedText = r.SelectedText.ToLower()
                Case "CapitalizeEachWordCaseItem" : r.SelectedText = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(r.SelectedText.ToLower())
                Case "ToggleTextCaseItem"
                    r.SelectedText = New String(r.SelectedText.Select(Function(c) If(Char.IsUpper(c), Char.ToLower(c), Char.ToUpper(c))).ToArray())
                Case "ClearFormattingItem"
                    r.SelectionFont = r.Font
                    r.SelectionColor = r.ForeColor
                Case "ToggleBulletedListItem" : r.SelectionBullet = Not r.SelectionBullet
                Case "DecreaseIndentItem" : r.SelectionIndent = Math.Max(0, r.SelectionIndent - 20)
                Case "IncreaseIndentItem" : r.SelectionIndent += 20
                Case "ToggleParagraphAlignmentLeftItem" : r.SelectionAlignment = HorizontalAlignment.Left
                Case "ToggleParagraphAlignmentCenterItem" : r.SelectionAlignment = HorizontalAlignment.Center
                Case "ToggleParagraphAlignmentRightItem" : r.SelectionAlignment = HorizontalAlignment.Right
                Case "FindItem"
                    Dim what = InputBox("Buscar:", "Buscar")
                    If what <> "" AndAlso r.Find(what, r.SelectionStart + r.SelectionLength, RichTextBoxFinds.None) < 0 Then r.Find(what)
            End Select
            r.Focus()
        End Sub
    End Module

    ''' <summary>Base of the command buttons; a command it can't do leaves the item hidden.</summary>
    Public Class RichEditCommandItem
        Inherits BarButtonItem

        Public Sub New()
            Dim c As String = Nothing
            If Captions.TryGetValue(Me.GetType().Name, c) Then Caption = c
        End Sub

        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            If Not Captions.ContainsKey(Me.GetType().Name) Then Return {}
            Return MyBase.CreateStripItems(inMenu)
        End Function

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            Run(Me)
        End Sub
    End Class

    ''' <summary>Base of the command menus (the items listed in LinksPersistInfo).</summary>
    Public Class RichEditSubItem
        Inherits BarSubItem

        Public Sub New()
            Dim c As String = Nothing
            If Captions.TryGetValue(Me.GetType().Name, c) Then Caption = c
        End Sub
    End Class

    ''' <summary>Base of the font name and size boxes.</summary>
    Public Class RichEditFontEditItem
        Inherits BarEditItem

        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            If inMenu Then Return {}
            Dim box As New ToolStripComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown, .ToolTipText = Captions(Me.GetType().Name)}
            If TypeOf Me Is ChangeFontNameItem Then
                box.Items.AddRange(FontFamily.Families.Select(Function(f) f.Name).ToArray())
                box.Width = 140
            Else
                box.Items.AddRange({"8", "9", "10", "11", "12", "14", "16", "18", "20", "24", "28", "36", "48", "72"})
                box.Width = 50
            End If
            AddHandler box.SelectedIndexChanged, Sub() Run(Me, box.Text)
            AddHandler box.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter Then Run(Me, box.Text)
                                    End Sub
            Return {Track(box)}
        End Function
    End Class

    Public Class ChangeFontNameItem : Inherits RichEditFontEditItem : End Class
    Public Class ChangeFontSizeItem : Inherits RichEditFontEditItem : End Class

    Public Class InRibbonGallery
        Public Property ColumnCount As Integer
        Public Property ImageSize As Size
        Public ReadOnly Property Groups As New ItemCollection(Of GalleryItemGroup)()
    End Class

    ''' <summary>The style gallery; a RichTextBox has no styles, so it shows nothing.</summary>
    Public Class GalleryChangeStyleItem
        Inherits BarItem
        Public ReadOnly Property Gallery As New InRibbonGallery()

        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            Return {}
        End Function
    End Class

    Public Class AddSpacingAfterParagraphItem : Inherits RichEditCommandItem : End Class
    Public Class AddSpacingBeforeParagraphItem : Inherits RichEditCommandItem : End Class
    Public Class CapitalizeEachWordCaseItem : Inherits RichEditCommandItem : End Class
    Public Class ChangeFontColorItem : Inherits RichEditCommandItem : End Class
    Public Class ChangeFontHighlightColorItem : Inherits RichEditCommandItem : End Class
    Public Class ChangeParagraphBackColorItem : Inherits RichEditCommandItem : End Class
    Public Class ClearFormattingItem : Inherits RichEditCommandItem : End Class
    Public Class CopyItem : Inherits RichEditCommandItem : End Class
    Public Class CutItem : Inherits RichEditCommandItem : End Class
    Public Class DecreaseIndentItem : Inherits RichEditCommandItem : End Class
    Public Class FindItem : Inherits RichEditCommandItem : End Class
    Public Class FontSizeDecreaseItem : Inherits RichEditCommandItem : End Class
    Public Class FontSizeIncreaseItem : Inherits RichEditCommandItem : End Class
    Public Class IncreaseIndentItem : Inherits RichEditCommandItem : End Class
    Public Class MakeTextLowerCaseItem : Inherits RichEditCommandItem : End Class
    Public Class MakeTextUpperCaseItem : Inherits RichEditCommandItem : End Class
    Public Class PasteItem : Inherits RichEditCommandItem : End Class
    Public Class PasteSpecialItem : Inherits RichEditCommandItem : End Class
    Public Class RemoveSpacingAfterParagraphItem : Inherits RichEditCommandItem : End Class
    Public Class RemoveSpacingBeforeParagraphItem : Inherits RichEditCommandItem : End Class
    Public Class ReplaceItem : Inherits RichEditCommandItem : End Class
    Public Class RtlDecreaseIndentItem : Inherits RichEditCommandItem : End Class
    Public Class RtlIncreaseIndentItem : Inherits RichEditCommandItem : End Class
    Public Class RtlToggleBulletedListItem : Inherits RichEditCommandItem : End Class
    Public Class RtlToggleMultiLevelListItem : Inherits RichEditCommandItem : End Class
    Public Class RtlToggleNumberingListItem : Inherits RichEditCommandItem : End Class
    Public Class SetDoubleParagraphSpacingItem : Inherits RichEditCommandItem : End Class
    Public Class SetSesquialteralParagraphSpacingItem : Inherits RichEditCommandItem : End Class
    Public Class SetSingleParagraphSpacingItem : Inherits RichEditCommandItem : End Class
    Public Class ShowLineSpacingFormItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleBulletedListItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontBoldItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontDoubleStrikeoutItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontDoubleUnderlineItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontItalicItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontStrikeoutItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontSubscriptItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontSuperscriptItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleFontUnderlineItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleMultiLevelListItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleNumberingListItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentArabicJustifyItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentCenterItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentDistributeItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentJustifyHighItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentJustifyItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentJustifyLowItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentJustifyMediumItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentLeftItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentRightItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphAlignmentThaiDistributeItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphLeftToRightItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleParagraphRightToLeftItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleShowWhitespaceItem : Inherits RichEditCommandItem : End Class
    Public Class ToggleTextCaseItem : Inherits RichEditCommandItem : End Class
    Public Class ChangeTextCaseItem : Inherits RichEditSubItem : End Class
    Public Class ChangeParagraphLineSpacingItem : Inherits RichEditSubItem : End Class
    Public Class ToggleParagraphAlignmentArabicJustifyGroupItem : Inherits RichEditSubItem : End Class

    Public Class HomeRibbonPage
        Inherits RibbonPage

        Public Sub New()
            Text = "Inicio"
        End Sub
    End Class

    Public Class RichEditRibbonPageGroup
        Inherits RibbonPageGroup
    End Class

    Public Class ClipboardRibbonPageGroup : Inherits RichEditRibbonPageGroup : End Class
    Public Class FontRibbonPageGroup : Inherits RichEditRibbonPageGroup : End Class
    Public Class ParagraphRibbonPageGroup : Inherits RichEditRibbonPageGroup : End Class
    Public Class StylesRibbonPageGroup : Inherits RichEditRibbonPageGroup : End Class
    Public Class EditingRibbonPageGroup : Inherits RichEditRibbonPageGroup : End Class

End Namespace
