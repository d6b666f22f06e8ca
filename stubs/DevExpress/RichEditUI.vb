' Stand-in for DevExpress: the rich text editor's ribbon (DevExpress.XtraRichEdit.UI). The clipboard
' commands work on the RichEditBarController's editor; the other command items are plain items that
' are not shown.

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

    ''' <summary>The clipboard commands: what each item is called and does.</summary>
    Friend Module RichEditCommands
        ''' <summary>
        ''' Only the paste, cut and copy items get a caption here, and it is fixed in Spanish,
        ''' whereas DevExpress gives every rich edit command item a caption taken from its
        ''' localizer.
        ''' </summary>
        Friend ReadOnly Captions As New Dictionary(Of String, String) From {{"PasteItem", "Pegar"}, {"CutItem", "Cortar"}, {"CopyItem", "Copiar"}}

        Friend Sub Run(item As BarItem)
            Dim owner As RichEditBarController = Nothing
            If Not RichEditBarController.Owners.TryGetValue(item, owner) OrElse owner.Control Is Nothing Then Return
            Dim r = owner.Control
            Select Case item.GetType().Name
                Case "PasteItem" : r.PasteClipboard()
                Case "CutItem" : r.Cut()
                Case "CopyItem" : r.Copy()
            End Select
            r.Focus()
        End Sub
    End Module

    ''' <summary>Base of the command buttons; an item that is not a clipboard command is not shown.</summary>
    Public Class RichEditCommandItem
        Inherits BarButtonItem

        Public Sub New()
            Dim c As String = Nothing
            If Captions.TryGetValue(Me.GetType().Name, c) Then Caption = c
        End Sub

        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            ' In DevExpress each of these command items is shown and runs its own formatting or
            ' editing command on the editor; in this stub only paste, cut and copy ever reach the
            ' ribbon.
            If Not Captions.ContainsKey(Me.GetType().Name) Then Return {}
            Return MyBase.CreateStripItems(inMenu)
        End Function

        Protected Overrides Sub OnClick()
            MyBase.OnClick()
            Run(Me)
        End Sub
    End Class

    Public Class ChangeFontNameItem : Inherits BarEditItem : End Class
    Public Class ChangeFontSizeItem : Inherits BarEditItem : End Class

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
    Public Class ChangeTextCaseItem : Inherits BarSubItem : End Class
    Public Class ChangeParagraphLineSpacingItem : Inherits BarSubItem : End Class
    Public Class ToggleParagraphAlignmentArabicJustifyGroupItem : Inherits BarSubItem : End Class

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
