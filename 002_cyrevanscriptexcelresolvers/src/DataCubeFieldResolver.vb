' Resolves DataCubeField from a pivot filter value and produces a cube field value. The single
' action registered in InitializeMetadata checks that the previous result is a pivot filter. It
' then reads DataCubeField by late binding from the wrapped object and stores the wrapped cube
' field on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataCubeFieldResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Only one action is registered, so SubjectTypeIds holds a single id with no comma; it is
    ''' built with attributes value 0 and no parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfilter_datacubefield As New action_pivotfilter_datacubefield(0)
        _actions.Add(action_pivotfilter_datacubefield)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataCubeField"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFilterType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shadows the base Id and is reached through the class name; TypeId returns this string for
    ''' instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.datacubefield"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datacubefield"
        End Get
    End Property

    Public Class action_pivotfilter_datacubefield
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action name, subject id and result id given here match the resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelCubeFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Decided solely by the previous result's type id.
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read; whatever the property returns, including Nothing, is passed to
            ' ExcelCubeFieldType.Result as it is.
            Dim resultObj As Object = obj.DataCubeField
            accessor.result = ExcelCubeFieldType.Result(resultObj)
            ' Set after result is assigned, so the caller sees a completed step with its value in
            ' place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
