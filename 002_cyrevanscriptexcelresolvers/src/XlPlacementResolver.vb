' Provides the XlPlacement script element. When it is reached from an Excel subject with no
' arguments, it yields a value typed as ExcelXlPlacementType. The outer class only advertises
' metadata: its name, its subject and result type ids, and its icon key. The nested action decides
' whether the element applies, then builds and stores the result.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute files this class under the IElementResolver contract, so a composition
''' container importing that contract can discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPlacementResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the sole action with no attributes. The leaf constant resolvers in this set
        ' pass Queriable here instead.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPlacement"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPlacementType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId below returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlplacement"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlplacement"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPlacementType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True exactly when the access carries zero parameters; any argument makes this action
            ' decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result holds just a type id and no payload. It is stored on the accessor and
            ' flagged resolved, and that same object is returned.
            Dim actionResult As New Result
            actionResult.TypeId = ExcelXlPlacementType.Id
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
