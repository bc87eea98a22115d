' Resolves the name RibbonControlSizeLarge on a value of OfficeRibbonControlSizeType to the fixed
' integer 1. InitializeMetadata registers one no-argument action marked constant. A lookup goes
' through that action's CanHandle and then its Execute, which writes the result into the accessor
' and flags it resolved. The subject type here is the result type that RibbonControlSizeResolver
' produces, so this constant is reached through that resolver's typed value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exporting as IElementResolver lets a MEF container that imports that contract discover the
''' class.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class RibbonControlSizeLargeResolver
    Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        ' The constant attribute and the image key constant set this apart from the marker
        ' resolvers, which use none.
        Dim a0 As New action_noparam(ResolverActionAttributes.constant)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RibbonControlSizeLarge"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeRibbonControlSizeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The dotted id extends office.ribboncontrolsize, the id of the resolver whose result
            ' type is this subject.
            Return "office.ribboncontrolsize.ribboncontrolsizelarge"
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

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids are given in the order subject, then result, matching SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeRibbonControlSizeType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An argument, as in RibbonControlSizeLarge(2), makes this return False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1 here against 0 in RibbonControlSizeRegularResolver keeps the two names distinct.
            Dim result As common.Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
