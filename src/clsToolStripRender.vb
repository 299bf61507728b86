''' <summary>
''' Draws menus and tool strips in the application's current colour scheme. The renderer gives its
''' base a clsToolStripRenderColorTable, which supplies fixed grey menu colours and takes the
''' drop-down, image margin and separator colours from ColourSchemeCurrent. When no scheme is set,
''' those colours fall back to DimGray or Black. The renderer's own overrides colour arrows, give
''' selected items the system highlight colours, and draw disabled text in the scheme's disabled
''' colour. Every scheme lookup checks ColourSchemeCurrent for Nothing first, so drawing still works
''' before a scheme exists.
''' </summary>
Friend Class clsToolStripRender
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        MyBase.New(New clsToolStripRenderColorTable)
    End Sub

    Protected Overrides Sub OnRenderArrow(ByVal e As ToolStripArrowRenderEventArgs)
        ' Arrows take the scheme's text colour. Without a scheme, the arrow colour from the event
        ' arguments is kept.
        If ColourSchemeCurrent IsNot Nothing Then e.ArrowColor = ColourSchemeCurrent.ColourText
        MyBase.OnRenderArrow(e)
    End Sub

    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
        If e.Item.Selected Then
            ' A selected item's content rectangle is filled with the flat system highlight colour
            ' in place of the table's selected gradient.
            Using fillBrush As New SolidBrush(System.Drawing.SystemColors.Highlight)
                e.Graphics.FillRectangle(fillBrush, e.Item.ContentRectangle)
            End Using
        Else
            MyBase.OnRenderMenuItemBackground(e)
        End If

    End Sub

    Protected Overrides Sub OnRenderItemText(ByVal e As ToolStripItemTextRenderEventArgs)
        If e.Item.Selected Then
            ' Highlight text is set to pair with the highlight background drawn for selected
            ' items.
            e.TextColor = SystemColors.HighlightText
            MyBase.OnRenderItemText(e)
        Else
            If Not e.Item.Enabled AndAlso ColourSchemeCurrent IsNot Nothing Then
                e.TextColor = ColourSchemeCurrent.ColourDisabled
                ' Disabled text is drawn here directly with TextRenderer in the scheme's disabled
                ' colour, and the base renderer is skipped. With no scheme, the base draws it.
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, e.Text, e.TextFont, e.TextRectangle,
                                                           e.TextColor, e.TextFormat)
            Else
                MyBase.OnRenderItemText(e)
            End If
        End If
    End Sub

End Class

Public Class clsToolStripRenderColorTable
    Inherits ProfessionalColorTable


    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As Color
        Get
            Return Color.DimGray
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As Color
        Get
            Return Color.DimGray
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemBorder As Color
        Get
            Return Color.DarkGray
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As Color
        Get
            Return Color.Silver
        End Get
    End Property


    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As Color
        Get
            Return Color.DimGray
        End Get
    End Property

    'this setting controls the color of drop-down and the 
    'gray strip next to the images in the menu
    Public Overrides ReadOnly Property ToolStripDropDownBackground As Color
        Get
            ' The drop-down background and all three image margin stops share ColourSubPanel, so
            ' the margin strip matches the drop-down.
            If ColourSchemeCurrent IsNot Nothing Then
                Return ColourSchemeCurrent.ColourSubPanel
            Else
                Return Color.DimGray
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientBegin As Color
        Get
            If ColourSchemeCurrent IsNot Nothing Then
                Return ColourSchemeCurrent.ColourSubPanel
            Else
                Return Color.DimGray
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientMiddle As Color
        Get
            If ColourSchemeCurrent IsNot Nothing Then
                Return ColourSchemeCurrent.ColourSubPanel
            Else
                Return Color.DimGray
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientEnd As Color
        Get
            If ColourSchemeCurrent IsNot Nothing Then
                Return ColourSchemeCurrent.ColourSubPanel
            Else
                Return Color.DimGray
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorDark As Color
        Get
            If ColourSchemeCurrent IsNot Nothing Then
                ' The separator line follows the scheme's text colour, and is Black when no scheme
                ' is set.
                Return ColourSchemeCurrent.ColourText
            Else
                Return Color.Black
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property MenuBorder As Color
        Get
            Return Color.DarkGray
        End Get
    End Property

    Public Overrides ReadOnly Property CheckBackground As Color
        Get
            Return Color.White
        End Get
    End Property
End Class
