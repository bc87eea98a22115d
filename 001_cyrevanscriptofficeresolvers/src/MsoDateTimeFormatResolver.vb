' Exposes the date-time format type as a member of the Office subject, returning a value typed as
' that enum type so the date-time constant resolvers can follow it. The class is discovered
' through its MEF IElementResolver export. InitializeMetadata registers one no-argument action,
' and that action's Execute records the typed result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoDateTimeFormatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Default attributes, unlike the hidden attributes used by every constant resolver that
        ' has this type as its subject.
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_DEFAULT)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoDateTimeFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoDateTimeFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The date-time constant ids extend this prefix, for example
            ' office.msodatetimeformat.msodatetimehmm.
            Return "office.msodatetimeformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msodatetimeformat"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Links OfficeType to the format type, matching SubjectTypeIds and ResultTypeIds
            ' above; keep the three in step.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoDateTimeFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes this action decline the call.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim resultValue As Result = New Result

            ' Only the type id is assigned; the result holds no further data set by this code.
            resultValue.TypeId = OfficeMsoDateTimeFormatType.Id

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
