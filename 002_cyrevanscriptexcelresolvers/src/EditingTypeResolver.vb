' Exposes the read-only EditingType of an Excel shape node to scripts. A single parameterless
' action is registered. CanHandle accepts it only when the previous result is a shape-node object,
' and Execute reads EditingType from that object and wraps it as an Office MsoEditingType result.
' The remaining properties give the resolver's name, subject and result type ids, id and image
' key.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class EditingTypeResolver
    Inherits AbstractExcelResolver

    Class action_shapenode_editingtype
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapenode", attributes, ExcelShapeNodeType.Id, OfficeMsoEditingTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the shape-node subject type is accepted; every other type returns False.
            If accessor.prev.result.TypeId = ExcelShapeNodeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute never checks isSettingValue, so every access is treated as a read.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim v_ = obj.EditingType
            accessor.result = OfficeMsoEditingTypeType.Result(v_)

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction

        action = New action_shapenode_editingtype(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EditingType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapeNodeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoEditingTypeType.Id
        End Get
    End Property


    ''' <summary>
    ''' TypeId reports this shared Id, so the instance-level and type-level identifiers are always
    ''' the same.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.editingtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "editingtype"
        End Get
    End Property
End Class
