' Supplies xlMSDOS, an integer constant reached from an XlPlatform-typed subject.
' XlPlatformResolver produces results stamped with that subject type, so script access runs Excel,
' then XlPlatform, then this constant. Accessed without arguments, the nested action resolves to
' the integer 3. Its siblings xlMacintosh and xlWindows resolve to 1 and 2.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export lets a container discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMSDOSResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable is passed here, whereas the group resolvers pass None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMSDOS"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPlatformType.Id

        End Get
    End Property

    ''' <summary>
    ''' Dotted id nested under "excel.xlplatform", the id of XlPlatformResolver.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlplatform.xlmsdos"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Every leaf constant in this set shares the "constant" icon key; the group resolvers
            ' use their own keys.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPlatformType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter makes the action decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: zero-parameter access passes CanHandle, and then the literal 3 is wrapped as
            ' an integer Result, stored, flagged resolved and returned. Scope and context are not
            ' read.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
