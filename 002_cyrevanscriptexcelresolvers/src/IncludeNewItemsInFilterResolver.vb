''' <summary>
''' Exposes the IncludeNewItemsInFilter flag of Excel cube fields and pivot fields as a Boolean
''' script element, exported through MEF under the IElementResolver contract. InitializeMetadata
''' registers two nested actions, one for each subject type. Each action's CanHandle looks only at
''' the type id of the previous element's result, so a cube-field subject is served by the first
''' action and a pivot-field subject by the second. Execute either writes the flag through a
''' late-bound call on the underlying object and hands back the subject unchanged, or reads the flag
''' and wraps it as a Boolean result.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class IncludeNewItemsInFilterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Both actions get Nothing for their attributes. Each is built for exactly one subject
        ' type id, matching the two ids that SubjectTypeIds lists.
        _actions.Add(New action_cubefield_includenewitemsinfilter(Nothing))
        _actions.Add(New action_pivotfield_includenewitemsinfilter(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IncludeNewItemsInFilter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the two accepted subject type ids, in the same order as the
            ' actions added in InitializeMetadata. With ids a and b the value would be "a,b".
            Return ExcelCubeFieldType.Id & ","  & ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string for the
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.includenewitemsinfilter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "includenewitemsinfilter"
        End Get
    End Property

    Public Class action_cubefield_includenewitemsinfilter
        Inherits cyrevan.script.common.ElementResolverAction


        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("cubefield",attributes, ExcelCubeFieldType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the element only when the preceding result carries the cube-field type id. A
        ''' pivot-field subject is refused here and is left to the other action's CanHandle.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Setting path: the incoming value is read from BooleanVal and passed through
            ' UndoubleQuotes. It is then assigned by late binding, because cubefield is declared
            ' As Object, so a missing member on the underlying object only shows up at run time.
            If accessor.isSettingValue Then
                Dim cubefield As Object
                Dim val = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                cubefield = accessor.prev.result.Obj
                cubefield.IncludeNewItemsInFilter = val

                ' After a set, this element's result is the previous result, so the caller gets
                ' the cube field back rather than a Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim cubefield, retVal As Object
                cubefield = accessor.prev.result.Obj
                retVal = cubefield.IncludeNewItemsInFilter
                ' Getter path: whatever the late-bound property returned is wrapped in a
                ' Boolean-typed result, matching ResultTypeIds.
                accessor.result = cyrevan.script.common.BooleanType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_pivotfield_includenewitemsinfilter
        Inherits cyrevan.script.common.ElementResolverAction


        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("pivotfield",attributes, ExcelPivotFieldType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Same gate as the cube-field action, but it accepts only the pivot-field type id.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Same set and get flow as the cube-field action. Both the late-bound assignment and
            ' the read target the pivot field object, and a set returns the pivot field itself.
            If accessor.isSettingValue Then
                Dim pivotfield As Object
                Dim val = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                pivotfield = accessor.prev.result.Obj
                pivotfield.IncludeNewItemsInFilter = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim pivotfield, retVal As Object
                pivotfield = accessor.prev.result.Obj
                retVal = pivotfield.IncludeNewItemsInFilter
                accessor.result = cyrevan.script.common.BooleanType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
