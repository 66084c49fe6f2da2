''' <summary>
''' Three assembly-qualified type names, each joined from string literals at compile time, naming a
''' ribbon code-DOM serializer, its base serializer and the ribbon designer, for use where attribute
''' arguments must be constants.
''' </summary>
Module DesignTimeConstants
    Public Const RibbonTypeSerializer As String = _
          "Microsoft.VisualStudio.Tools.Office.Ribbon.Serialization." & _
          "RibbonTypeCodeDomSerializer, " & _
          "Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, " & _
          "Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
    Public Const RibbonBaseTypeSerializer As String = _
          "System.ComponentModel.Design.Serialization.TypeCodeDomSerializer, " & _
          "System.Design"
    Public Const RibbonDesigner As String = _
          "Microsoft.VisualStudio.Tools.Office.Ribbon.Design.RibbonDesigner, " & _
          "Microsoft.VisualStudio.Tools.Office.Designer, Version=10.0.0.0, " & _
          "Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
End Module
