Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported via MEF as an IElementResolver, so composition can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class HasMemberPropertiesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single cube-field action, which is the only path this resolver offers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_cubefield_hasmemberproperties = New action_cubefield_hasmemberproperties(0)
        _actions.Add(action_cubefield_hasmemberproperties)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HasMemberProperties"
        End Get
    End Property

    ''' <summary>
    ''' Cube field is the only subject. It must match the ExcelCubeFieldType.Id given to the
    ''' action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCubeFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.hasmemberproperties"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and type-level keys are the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hasmemberproperties"
        End Get
    End Property

    Class action_cubefield_hasmemberproperties
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Supplies the "cubefield" label and the same subject and result ids that the resolver
            ' declares.
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' True only when the previous step yielded a cube field. Any other type id gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' This action only reads. It has no isSettingValue branch, unlike the chart and axis
        ''' resolvers in this project.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The property is read from whatever object the previous cube-field result holds. It
            ' is then wrapped by BooleanType.Result so the result carries the boolean type id.
            Dim result = obj.HasMemberProperties
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            ' Returns the same value that was just stored on the accessor.
            Return accessor.result
        End Function
    End Class
End Class
