' Reads or writes RowHeight on an Excel range. Execute branches on isSettingValue. The set path
' takes the value through AnyVal and UndoubleQuotes and assigns it to the range. The get path
' reads RowHeight and wraps it with the general object type id rather than a numeric one.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowHeightResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_range_rowheight
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is ObjectType, so whatever the range returns for RowHeight is passed
            ' back without conversion here.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is used, so the value is not limited to one script type before it goes
                ' through UndoubleQuotes.
                Dim value = UndoubleQuotes(accessor.value.AnyVal)
                Dim env = accessor.prev.result.Obj
                env.RowHeight = value
                ' Returning the range itself after a set lets chained calls continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim env = accessor.prev.result.Obj
                Dim result = env.RowHeight

                ' The read value is wrapped as a general object, matching ResultTypeIds.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_range_rowheight = Nothing

        x = New action_range_rowheight(Nothing)
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowHeight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowheight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowheight"
        End Get
    End Property
#End Region

End Class
