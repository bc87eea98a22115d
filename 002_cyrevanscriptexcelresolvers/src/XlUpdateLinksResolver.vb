' Provides the XlUpdateLinks category step for Excel scripts. Applied to an Excel-typed subject
' with no arguments, it yields a Result tagged with ExcelXlUpdateLinksType.Id that carries no
' value. The nested action declares the same subject and result type ids as the resolver.
' CanHandle gates on the parameter check and Execute builds the result. The tagged result then
' matches the SubjectTypeIds of value resolvers such as xlUpdateLinksUserSettingResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it without any explicit registration call.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlUpdateLinksResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The category step passes None, while the value resolvers under it pass Constant; its
        ' result has a type but no integer payload.
        Dim a As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlUpdateLinks"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlUpdateLinksType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Shared Id lets other code read this resolver's type id without an instance, and TypeId
    ''' returns the same string. The value resolver for this category starts its own Id with this
    ''' string followed by a dot.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlupdatelinks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlupdatelinks"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The third and fourth arguments repeat SubjectTypeIds and ResultTypeIds. Changing one
            ' place without the other leaves the action's declared types out of step with the
            ' resolver's.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlUpdateLinksType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' Only TypeId is set, so the type tag itself is the value of this step. That tag is
            ' what a following access resolves against.
            Dim res As New Result
            res.TypeId = ExcelXlUpdateLinksType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
