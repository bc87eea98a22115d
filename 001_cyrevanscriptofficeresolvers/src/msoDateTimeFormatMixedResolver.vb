' Returns the fixed integer -2 for this name when it is applied, with no arguments, to a date-time
' format value. MEF loads the class through its IElementResolver export. InitializeMetadata adds
' the single hidden action, and that action's Execute places the integer result on the accessor
' and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoDateTimeFormatMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoDateTimeFormatMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is an IntegerType value, so code reading it gets a signed integer.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoDateTimeFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Nests this constant under office.msodatetimeformat in the dotted id.
            Return "office.msodatetimeformat.msodatetimeformatmixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these subject and result ids in step with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes this action decline the call.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The only negative value among the shown date-time format constants; the others range
            ' from 1 to 14.
            Dim resultValue As Result = IntegerType.Result(-2)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
