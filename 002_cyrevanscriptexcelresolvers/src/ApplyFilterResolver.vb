' Adds an ApplyFilter command to scripts for AutoFilter values. MEF discovers the class through
' its export, and InitializeMetadata registers a single action with no parameters. The action is
' chosen when the element before it in the chain produced an AutoFilter. Execute then calls
' ApplyFilter on the wrapped object through late binding and ends the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the ApplyFilter(Optional) command of the AutoFilter element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ApplyFilterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' This is the only action registered, and no parameters are added to it, unlike resolvers
        ' that call act.Add before registering.
        Dim act As action_autofilter_applyfilter = New action_autofilter_applyfilter(ResolverActionAttributes.None)
        _actions.Add(act)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ApplyFilter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoFilterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base Id so this shared key belongs to this resolver alone, and TypeId
    ''' returns it for instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.applyfilter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ApplyFilterResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "applyfilter"
        End Get
    End Property

    ''' <summary>
    ''' autofilter.applyfilter()
    ''' </summary>
    Public Class action_autofilter_applyfilter
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous element's result; the current
            ' element's own arguments are not inspected here.
            If accessor.[prev].result.TypeId = ExcelAutoFilterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        'execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.[prev].result.Obj
            ' This is a late-bound call on an Object, so the member is looked up at run time, and
            ' an object without ApplyFilter fails here with an exception rather than at compile
            ' time.
            obj.ApplyFilter()
            ' The AutoFilter is not passed on as this element's value; the step yields
            ' EmptyType.Result() and is marked resolved.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
