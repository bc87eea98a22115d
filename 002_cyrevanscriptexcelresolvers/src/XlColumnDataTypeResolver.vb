' Resolves the parameterless element XlColumnDataType on an Excel subject to a result that holds
' only the type id ExcelXlColumnDataTypeType.Id. InitializeMetadata adds one action. That action's
' CanHandle accepts only calls without arguments, and its Execute builds the typed result and
' records it on the accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlColumnDataTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The 0 attribute value matches the other type-level resolvers; the constant resolvers
        ' pass 128UI instead.
        Dim noparam As New action_noparam(0)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlColumnDataType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlColumnDataTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can use the id without an instance; TypeId returns this same string, so
    ''' both routes agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcolumndatatype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcolumndatatype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlColumnDataTypeType.Id)
        End Sub

        ''' <summary>
        ''' Any argument list makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Stores the value-less Result on the accessor, marks the accessor resolved, and returns
        ''' the same object, so both places hold one result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As New Result()
            result.TypeId = ExcelXlColumnDataTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
