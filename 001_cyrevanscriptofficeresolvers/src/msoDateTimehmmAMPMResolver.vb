' Resolves to the fixed integer 12 when this name is used without arguments on a date-time format
' value. MEF discovers the class through its IElementResolver export. InitializeMetadata registers
' one hidden action, and that action's Execute writes the integer to the accessor and flags it
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoDateTimehmmAMPMResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoDateTimehmmAMPM"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is typed as a plain integer.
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
            ' The id nests this constant under the date-time format type's id.
            Return "office.msodatetimeformat.msodatetimehmmampm"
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
            ' The format type is the subject, so this action runs only after the MsoDateTimeFormat
            ' step has produced that type.
            MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' CanHandle refuses any call that carries an argument.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 12 follows msoDateTimeHmmss at 11 and precedes msoDateTimehmmssAMPM at 13 among the
            ' shown constants.
            Dim resultValue As Result = IntegerType.Result(12)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
