Namespace OfficeModel

    ''' <summary>Base of the controllers that run an Office action for one UI helper.</summary>
    Public MustInherit Class OfficeControllerBase

        Protected Sub New()
        End Sub

    End Class

    ''' <summary>Base of the business layers, which the controllers call through shared members.</summary>
    Public MustInherit Class OfficeBusinessLayerBase

        Protected Sub New()
        End Sub

    End Class

End Namespace
