' Provides the root office element that a script chain can start from, published for composition
' as an IElementResolver. It accepts an empty or end-point subject and yields a result typed as
' the office type, which later office resolvers match on. Its one action applies only when no
' parameters are given. That action builds the result once per accessor and reuses it afterwards.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports RAct = cyrevan.script.common.ResolverAction

<Export(GetType(IElementResolver))> _
Public Class OfficeResolver : Inherits AbstractOfficeResolver

#Region "metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "office"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return EmptyType.Id + "," + EndPointType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Office"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "office"
        End Get
    End Property
#End Region


    Protected Overrides Sub InitializeMetadata()
        ' This action is registered with ParamOptional, while the property actions in the other
        ' resolvers here are registered with 0.
        _actions.Add(New action_noparam(RAct.Attributes.ParamOptional))
    End Sub

#Region "actions"
    Public Class action_noparam : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, _
                       EmptyType.Id, _
                       OfficeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Acceptance depends only on the parameter count; unlike the property actions, the
            ' previous result's type is not checked.
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' start of element
            If accessor.IsFirst Then
                ' eval it only once; cache its value
                If Not accessor.resolved Then
                    ' The new result carries only the office type id; no Obj is set on it.
                    Dim res As New cyrevan.script.common.Result
                    res.TypeId = OfficeType.Id
                    accessor.result = res
                    accessor.resolved = True
                End If
            End If
            ' When the element is not first, nothing is built here, and the accessor's existing
            ' result is returned unchanged.
            Return accessor.result
        End Function
    End Class

#End Region

End Class
