' Defines the Cut element for chains whose preceding value has the TextRange2 type id: it calls
' Cut on the underlying object and produces an empty result. MEF exports the class as an
' IElementResolver. InitializeMetadata registers one action with no parameters, and the properties
' report the subject, result and resolver type ids. The nested action decides in CanHandle whether
' it applies, and Execute performs the call and writes the result and the resolved flag onto the
' shared accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports Microsoft.Office.Interop.Word

''' <summary>
''' This file contains the implementation of resolvers which apply to TextRange objects.
''' </summary>
''' <remarks></remarks>

#Region "TextRange2 interface"

#Region "resolver declaration"
<Export(GetType(IElementResolver))>
Public Class CutResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Add available actions
        _actions.Add(New action_textrange2_cut(0))
    End Sub

#Region "type attributes"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Cut"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.cut"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CutResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cut"
        End Get
    End Property
#End Region

#Region "resolver actions"
    Public Class action_textrange2_cut
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends entirely on upstream elements tagging text ranges with exactly
            ' OfficeTextRange2Type.Id.
            Return accessor.prev.result.TypeId = OfficeTextRange2Type.Id
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim _office As Object = accessor.prev.result.Obj
            _office.Cut()
            ' An empty result is returned, as ResultTypeIds declares, instead of handing the range
            ' back.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region

#End Region
