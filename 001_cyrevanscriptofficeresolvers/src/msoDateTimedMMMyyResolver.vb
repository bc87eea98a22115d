' Produces the fixed integer 5 when this name is used with no arguments on a date-time format
' value. MEF discovers the class through its IElementResolver export. InitializeMetadata registers
' one hidden action, and Execute on that action writes the integer result onto the accessor and
' marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoDateTimedMMMyyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoDateTimedMMMyy"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The constant is typed as IntegerType, not as the format type.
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
            ' The dotted path runs from Office through the date-time format type to this constant.
            Return "office.msodatetimeformat.msodatetimedmmmyy"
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
            ' The subject is the format type, so this constant follows the MsoDateTimeFormat
            ' resolver in a chain.
            MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes this action decline the call.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The shown format constants jump from 5 here to 10 for msoDateTimeHmm.
            Dim resultValue As Result = IntegerType.Result(5)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
