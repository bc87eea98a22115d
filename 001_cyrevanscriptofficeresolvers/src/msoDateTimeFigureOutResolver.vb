' Resolves to the fixed integer 14 when this name is used without arguments on a date-time format
' value. MEF discovers the class through its IElementResolver export. InitializeMetadata registers
' one hidden action that links the format type to IntegerType, and its Execute stores the integer
' on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoDateTimeFigureOutResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoDateTimeFigureOut"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The output is a plain integer, not the date-time format type.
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
            ' The id is the format type's id with this constant's lowercase name appended.
            Return "office.msodatetimeformat.msodatetimefigureout"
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
            ' The subject is the format type, so this action applies after the MsoDateTimeFormat
            ' step rather than directly on Office.
            MyBase.New("noparam", attributes, OfficeMsoDateTimeFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Supplying any argument makes CanHandle return False.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 14 is the highest of the shown date-time format constants, whose values run from -2
            ' through 14.
            Dim resultValue As Result = IntegerType.Result(14)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
