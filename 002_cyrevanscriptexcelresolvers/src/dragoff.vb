' Exposes a DragOff method to scripts for both horizontal and vertical Excel page-break objects.
' InitializeMetadata registers two nested actions, one per subject type, and each declares the
' same Direction and RegionIndex parameters. SubjectTypeIds advertises both type ids as one
' comma-separated list. At run time an action accepts the accessor only when the previous result
' carries its own type id. It then calls the subject's DragOff with the two parsed arguments and
' reports an empty result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
    Public Class DragOffResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Both actions take Direction first and RegionIndex second, because Execute reads them as
        ' param1 and param2. The two parameter lists must stay in step with each other and with
        ' that order.
        Dim action As New action_hpagebreak_dragoff(False)

        Dim param As New cyrevan.script.common.ElementResolverParameter("Direction", ExcelXlDirectionType.Id, False)
        action.Add(param)

        param = New cyrevan.script.common.ElementResolverParameter("RegionIndex", IntegerType.Id, False)
        action.Add(param)

        _actions.Add(action)


        ' The vertical action gets newly built parameter objects, param1 and param2, so each
        ' action holds its own parameter list.
        Dim action1 As New action_vpagebreak_dragoff(False)

        Dim param1 As New cyrevan.script.common.ElementResolverParameter("Direction", ExcelXlDirectionType.Id, False)
        action1.Add(param1)

        Dim param2 As New cyrevan.script.common.ElementResolverParameter("RegionIndex", IntegerType.Id, False)
        action1.Add(param2)

        _actions.Add(action1)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "DragOff"
        End Get
    End Property

    'Returns the subject type of the resolver.
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The list is built by concatenation: the horizontal id, a comma, then the vertical
            ' id. For example, ids h and v give "h,v". A further subject type would need another
            ' appended segment here and its own action above.
            Dim result = ExcelHPageBreakType.Id
            result = result + "," + ExcelVPageBreakType.Id

            Return result
        End Get
    End Property

    'Returns the result type of the resolver.
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is empty because DragOff is invoked for its effect on the page
            ' break, not for a value.
            Return EmptyType.Id
        End Get
    End Property

    '''<Summary>
    ''' Gets a value that identify this resolver
    '''</Summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.dragoff"
        End Get
    End Property

    'Gets the type info of this resolver
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dragoff"
        End Get
    End Property


    Public Class action_hpagebreak_dragoff
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, EmptyType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only subjects tagged as horizontal page breaks are accepted; vertical ones are left
            ' to action_vpagebreak_dragoff.
            If accessor.prev.result.TypeId = ExcelHPageBreakType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim __Direction = ScriptUtils.ParseAccessorParam(accessor.param1)


            Dim __RegionIndex = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' Any return value from DragOff is discarded. The accessor gets EmptyType.Result()
            ' whenever the call returns without throwing.
            subject.DragOff(__Direction, __RegionIndex)


            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Class action_vpagebreak_dragoff
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, EmptyType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelVPageBreakType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim __Direction = ScriptUtils.ParseAccessorParam(accessor.param1)


            Dim __RegionIndex = ScriptUtils.ParseAccessorParam(accessor.param2)


            ' This is the same call as in the horizontal action; the two Execute bodies are
            ' identical and differ only in which CanHandle admits them.
            subject.DragOff(__Direction, __RegionIndex)


            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class
