' Holds the two colours of a gradient and converts them to and from the single string that form
' resources store. Panels call GradientColor.Fill from their paint handlers, and the TypeConverter
' attribute routes every text conversion through GradientColorConverter. BackgroundStyle lets a
' panel choose between a plain background and the gradient.
Imports System.ComponentModel
Imports System.Globalization

Namespace Free

    ''' <summary>
    ''' The two colours of a gradient, from Start to End. Written as text "Start; End" (each as
    ''' ColorConverter writes it), so forms keep it in their resources as a string.
    ''' </summary>
    <Serializable(), TypeConverter(GetType(GradientColorConverter))>
    Public Class GradientColor

        Public Property Start As Color = Color.White
        Public Property [End] As Color = Color.White

        Public Sub New()
        End Sub

        Public Sub New(ByVal startColor As Color, ByVal endColor As Color)
            Start = startColor
            [End] = endColor
        End Sub

        ''' <summary>Paints the rectangle with the gradient in the given direction.</summary>
        Public Sub Fill(ByVal graphics As Graphics, ByVal area As Rectangle, ByVal mode As Drawing2D.LinearGradientMode)
            ' A gradient brush cannot be built on a rectangle with no width or height. An empty
            ' area, such as a collapsed XPPanel's body, therefore draws nothing instead of
            ' throwing.
            If area.Width <= 0 OrElse area.Height <= 0 Then Return
            ' The brush spans exactly the filled rectangle, so Start lies on one edge and End on
            ' the opposite edge for the chosen mode.
            Using brush As New Drawing2D.LinearGradientBrush(area, Start, [End], mode)
                graphics.FillRectangle(brush, area)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' It inherits expandable behaviour so a property grid can show Start and End separately, and
    ''' it adds a one-string form for storage.
    ''' </summary>
    Public Class GradientColorConverter
        Inherits ExpandableObjectConverter

        Private Shared ReadOnly Colors As New ColorConverter()

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return destinationType Is GetType(String) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Dim text As String = TryCast(value, String)
            If text Is Nothing Then Return MyBase.ConvertFrom(context, culture, value)
            ' Semicolons separate the colours because ColorConverter writes an RGB colour with
            ' commas, as in "199, 212, 247". Only the first and last parts are used: "White; Red"
            ' runs from White to Red, a lone "Red" gives Red at both ends, and any middle parts
            ' are ignored.
            Dim parts As String() = text.Split(";"c)
            Return New GradientColor(CType(Colors.ConvertFromInvariantString(parts(0).Trim()), Color),
                                     CType(Colors.ConvertFromInvariantString(parts(parts.Length - 1).Trim()), Color))
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            Dim gradient As GradientColor = TryCast(value, GradientColor)
            If destinationType Is GetType(String) AndAlso gradient IsNot Nothing Then
                ' Invariant strings keep the stored text the same in every culture, and the "; "
                ' separator is the one that ConvertFrom splits on.
                Return Colors.ConvertToInvariantString(gradient.Start) & "; " & Colors.ConvertToInvariantString(gradient.End)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class

    ''' <summary>How a panel paints its background.</summary>
    Public Enum BackgroundStyle
        ''' <summary>Plain BackColor.</summary>
        Flat
        ''' <summary>PanelGradient from top to bottom.</summary>
        Office2007
    End Enum

End Namespace
