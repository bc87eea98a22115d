' Resolves to the fixed integer 1 when this name is used without arguments on a date-time format
' value. MEF loads the class through its IElementResolver export. InitializeMetadata registers the
' single hidden action, and that action's Execute assigns the integer to the accessor's result and
' sets resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoDateTimeMdyyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoDateTimeMdyy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is an integer rather than the format enum type.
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
            ' Office, then the date-time format type, then this constant, all lowercase.
            Return "office.msodatetimeformat.msodatetimemdyy"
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
            ' Because the subject is the format type, this constant is reached only through the
            ' MsoDateTimeFormat step.
            MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a call with no arguments is handled here.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The validation error constant AutomaticallyCleared also returns 1, but it hangs
            ' under a different subject type.
            Dim resultValue As Result = IntegerType.Result(1)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
