' Empty abstract base class; its protected constructor lets only derived classes create instances.
Imports BrimeDor.Office.Client.Utils

Namespace OfficeModel

    Public MustInherit Class OfficeDataLayerBase

        Protected Sub New()

        End Sub

    End Class

End Namespace
