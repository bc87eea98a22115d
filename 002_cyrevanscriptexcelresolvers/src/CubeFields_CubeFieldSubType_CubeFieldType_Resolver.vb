' Exposes three read-only members of Excel pivot objects to the script engine: the cube fields of
' a pivot table, and the subtype and the type of a single cube field. Each resolver is exported
' through MEF as an IElementResolver and registers one nested action into the inherited _actions
' list in InitializeMetadata. When a chain is evaluated, the action's CanHandle checks that the
' previous element produced the expected subject type. Execute then reads the member from that
' element's object, wraps it in the declared result type and marks the accessor resolved. No
' action looks at isSettingValue, so Execute always reads, even during an assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.office.common
Imports cyrevan.office.excel

#Region "CubeFields"

''' <summary>
''' The MEF export attribute lets a composition container discover this class as an implementation
''' of IElementResolver without any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CubeFieldsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is created with ResolverActionAttributes.None and gets no parameters, so the
        ' member is reached without arguments.
        Dim act = New action_pivottable_cubefields(ResolverActionAttributes.None)
        MyBase._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CubeFields"
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can use the id without an instance; TypeId returns this same value,
    ''' which keeps the literal in one place.
    ''' </summary>
    Public Shared ReadOnly Property Id() As [String]
        Get
            Return "excel.cubefields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As [String]
        Get
            Return CubeFieldsResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the subject id given to the action's base constructor and tested in
    ''' CanHandle; if they differ, the advertised subject and the accepted subject drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCubeFieldsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cubefields"
        End Get
    End Property

    Class action_pivottable_cubefields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the same subject and result ids that the resolver
            ' reports through SubjectTypeIds and ResultTypeIds.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelCubeFieldsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared; scope, context and parameters
            ' are not consulted, and any other type id yields False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Obj is whatever the previous step stored. For example, after a step that yielded a
            ' pivot table, obj is that pivot table and its CubeFields member is read.
            Dim obj = accessor.prev.result.Obj
            Dim result = obj.CubeFields
            accessor.result = ExcelCubeFieldsType.Result(result)
            ' The wrapped value is stored on the accessor and also returned, so the caller and the
            ' next step see the same result object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "CubeFieldSubType"

<Export(GetType(IElementResolver))>
Public Class CubeFieldSubTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Same layout as the CubeFields resolver: one parameterless action, but the subject here
        ' is a single cube field.
        Dim act = New action_cubefield_cubefieldsubtype(ResolverActionAttributes.None)
        MyBase._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CubeFieldSubType"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As [String]
        Get
            Return "excel.cubefieldsubtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As [String]
        Get
            Return CubeFieldSubTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCubeFieldSubTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cubefieldsubtype"
        End Get
    End Property

    Class action_cubefield_cubefieldsubtype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids passed here mirror SubjectTypeIds and ResultTypeIds above;
            ' change them together.
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelXlCubeFieldSubTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding cube field; a pivot table or any other type id returns
            ' False.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The subtype value is read from the cube field and handed unchanged to
            ' ExcelXlCubeFieldSubTypeType.Result for wrapping.
            Dim result = obj.CubeFieldSubType
            accessor.result = ExcelXlCubeFieldSubTypeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "CubeFieldType"

<Export(GetType(IElementResolver))>
Public Class CubeFieldTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Shares its subject type with CubeFieldSubTypeResolver; the two differ only in the member
        ' read and the result type.
        Dim act = New action_cubefield_cubefieldtype(ResolverActionAttributes.None)
        MyBase._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CubeFieldType"
        End Get
    End Property

    Public Shared ReadOnly Property Id() As [String]
        Get
            Return "excel.cubefieldtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As [String]
        Get
            Return CubeFieldTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCubeFieldTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cubefieldtype"
        End Get
    End Property

    Class action_cubefield_cubefieldtype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelXlCubeFieldTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Reads the cube field's type value and wraps it as an ExcelXlCubeFieldTypeType
            ' result; the accessor is then marked resolved exactly as in the other actions.
            Dim result = obj.CubeFieldType
            accessor.result = ExcelXlCubeFieldTypeType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region
