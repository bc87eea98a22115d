''' <summary>
''' Exposes the script name xlCheckInMajorVersion as a fixed integer constant under the Excel
''' check-in version type subject, exported through MEF so any container gathering IElementResolver
''' parts can discover it. The resolver class supplies naming and typing metadata, while its nested
''' action does the work. CanHandle accepts only a use with no parameters, and Execute wraps 1 in an
''' integer Result and stores it on the accessor. No scope or context is read, so every call yields
''' the same value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlCheckInMajorVersionResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action of this resolver, flagged as a static constant function; no
    ''' action here accepts arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCheckInMajorVersion"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCheckInVersionTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lowercase key made of excel, the subject type and the constant name; TypeId returns it, so
    ''' instance and shared lookups give the same key.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcheckinversiontype.xlcheckinmajorversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
    Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Passes the same subject and result type ids that the resolver reports, keeping the
            ' action consistent with its owner.
            MyBase.New("noparam", attributes, ExcelXlCheckInVersionTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any other argument count is refused, so xlCheckInMajorVersion(2) is not handled by
            ' this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Typed as Object, so IntegerType.Result receives 1 boxed; resolver, scope and context
            ' are never consulted.
            Dim defaultValue As Object = 1 'xlCheckInMajorVersion
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' The same Result is put on the accessor, marked resolved and returned, so callers may
            ' read it from either place.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
