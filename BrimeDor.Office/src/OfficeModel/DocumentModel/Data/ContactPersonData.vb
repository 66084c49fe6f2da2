Namespace OfficeModel.DocumentModel.Data

    ''' <summary>
    ''' A contact person of an account, found by e-mail address, with the opportunity a document
    ''' for this contact is linked to.
    ''' </summary>
    <Serializable()> _
    Public Class ContactPersonData
        Public Property ID As Guid
        Public Property FullName As String
        Public Property LastName As String
        Public Property EmailAddress As String
        Public Property EmailDisplayName As String
        Public Property AccountID As Guid
        Public Property AccountCode As String
        Public Property AccountName As String
        Public Property AccountOpportunityID As Integer
        Public Property AccountOpportunityCode As String
        Public Property AccountOpportunityDescription As String
    End Class

    ''' <summary>An opportunity and the account it belongs to.</summary>
    <Serializable()> _
    Public Class AccountOpportunityData
        Public Property Code As String
        Public Property Description As String
        Public Property AccountID As Guid
    End Class

    ''' <summary>
    ''' The images of a document body, uploaded apart from it; sent to the service as XML in the
    ''' document's Images member.
    ''' </summary>
    <Serializable()> _
    <Xml.Serialization.XmlRoot(ElementName:="documentbodyimage")> _
    Public Class DocumentBodyImage
        <Xml.Serialization.XmlElement(ElementName:="filedetail")> _
        Public Property Images As New List(Of FileDetail)
    End Class

End Namespace
