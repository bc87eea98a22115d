' Exposes the Number property of Excel OLE DB error objects to scripts as an integer. The single
' nested action claims a step only when the previous result carries the OLE DB error type id. It
' then reads Number late-bound from that object and wraps it as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class NumberResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, so SubjectTypeIds and ResultTypeIds are single ids with no
    ''' commas.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_oledberror_number(Nothing)
        _actions.Add(a0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Number"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOLEDBErrorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.number"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "number"
        End Get
    End Property

    Public Class action_oledberror_number
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch: every call reads, so this resolver never writes
        ''' Number back to the object.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim comObject = accessor.prev.result.Obj
            ' Late-bound read; any failure in the COM call propagates out of Execute uncaught.
            Dim value = comObject.Number
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
