' Exposes the AddNodes script action for Excel freeform builder objects as an element resolver
' that a MEF container can find through its export. InitializeMetadata registers one nested action
' whose parameters are a segment type, an editing type and up to three coordinate pairs. CanHandle
' accepts a step only when the previous result is a freeform builder. Execute then passes the
' parsed arguments to that builder's AddNodes and hands the same builder on as the step's result,
' so calls can be chained.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia
Imports cyrevan.script.office

''' <summary>
''' The export attribute registers this class under IElementResolver, so the composition container
''' can discover it without a direct reference.
''' </summary>
<export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class AddNodesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The parameters are added in the same order that Execute reads param1 to param8, so
        ' reordering them here without changing Execute would shift every argument.
        Dim o As New action_freeformbuilder_addnodes(ResolverActionAttributes.None)
        With o
            .Add(New ElementResolverParameter("SegmentType", OfficeMsoSegmentTypeType.Id, False))
            .Add(New ElementResolverParameter("EditingType", OfficeMsoEditingTypeType.Id, False))
            .Add(New ElementResolverParameter("X1", DoubleType.Id, False))
            .Add(New ElementResolverParameter("Y1", DoubleType.Id, False))
            ' X1 and Y1 are declared as doubles, while the later coordinates are declared as
            ' ObjectType. Execute still parses every argument the same way.
            .Add(New ElementResolverParameter("X2", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Y2", ObjectType.Id, False))
            .Add(New ElementResolverParameter("X3", ObjectType.Id, False))
            .Add(New ElementResolverParameter("Y3", ObjectType.Id, False))
            ' Adding the action to the inherited _actions list is what makes it available; the
            ' With block only builds its parameter list.
            _actions.Add(o)
        End With
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddNodes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFreeformBuilderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the identifier can be read without an instance. TypeId returns the same value,
    ''' which keeps the two in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addnodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addnodes"
        End Get
    End Property

    Public Class action_freeformbuilder_addnodes
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base receives the action name and the subject and result type ids, which are the
            ' same ids the resolver reports through SubjectTypeIds and ResultTypeIds.
            MyBase.New("freeformbuilder", attributes, ExcelFreeformBuilderType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is checked here, not the argument count, so
            ' a call with too few arguments still passes and reaches Execute.
            If accessor.prev.result.TypeId = ExcelFreeformBuilderType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each branch handles one argument count and passes exactly that many values on,
            ' leaving any omitted trailing coordinates to AddNodes' own optional parameters. For
            ' example, six arguments reach the Has6Params branch, which calls AddNodes with
            ' SegmentType, EditingType, X1, Y1, X2 and Y2.
            If accessor.Has4Params Then
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim _SegmentType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _EditingType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _X1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim _Y1 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' prevObj is typed As Object, so AddNodes is bound late, at run time, against the
                ' builder. An unsuitable argument shows up only as an exception from this call.
                prevObj.AddNodes(_SegmentType, _EditingType, _X1, _Y1)
                ' The result is the same builder rather than an empty value, so later steps in the
                ' script can keep adding nodes to it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim _SegmentType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _EditingType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _X1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim _Y1 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim _X2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                prevObj.AddNodes(_SegmentType, _EditingType, _X1, _Y1, _X2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim _SegmentType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _EditingType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _X1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim _Y1 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim _X2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim _Y2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                prevObj.AddNodes(_SegmentType, _EditingType, _X1, _Y1, _X2, _Y2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim _SegmentType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _EditingType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _X1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim _Y1 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim _X2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim _Y2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim _X3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                prevObj.AddNodes(_SegmentType, _EditingType, _X1, _Y1, _X2, _Y2, _X3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim prevObj As Object = accessor.prev.result.Obj
                Dim _SegmentType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim _EditingType As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim _X1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim _Y1 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim _X2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim _Y2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim _X3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim _Y3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                prevObj.AddNodes(_SegmentType, _EditingType, _X1, _Y1, _X2, _Y2, _X3, _Y3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' If none of the HasNParams checks is true, AddNodes is not called, resolved is left
            ' unchanged and whatever accessor.result already held is returned.
            Return accessor.result
        End Function

    End Class


End Class
