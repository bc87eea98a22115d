' Provides a read-only lcid member on list data formats, returning the value as an IntegerType
' result. The exported resolver registers one action, which accepts a step only when the previous
' result is a list data format. That action fetches the property from the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice

<Export(GetType(IElementResolver))>
Public Class lcidResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The base constructor pairs the listdataformat tag and subject id with an integer result id.
    ''' </summary>
    Public Class action_listdataformat_lcid
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch. Every call reads lcid from the wrapped object,
            ' replaces the accessor's result with the wrapped integer and marks it resolved.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.lcid
            accessor.result = IntegerType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_listdataformat_lcid = New action_listdataformat_lcid(Nothing)
        _actions.Add(action_listdataformat_lcid)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "lcid"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' A shared id that can be used without an instance; TypeId returns it.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.lcid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lcid"
        End Get
    End Property
End Class
