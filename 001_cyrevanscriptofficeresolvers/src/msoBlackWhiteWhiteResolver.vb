' Exports msoBlackWhiteWhite through MEF as a constant member of the MsoBlackWhiteMode type. Its
' subject type is OfficeMsoBlackWhiteModeType.Id and its result type is IntegerType.Id.
' InitializeMetadata registers one action_noparam flagged EnumConstant, whose CanHandle accepts
' only parameterless accessors. Execute builds the integer through IntegerType.Result, assigns it
' to the accessor, sets resolved and returns it. The Id nests the lowercased constant name under
' the parent type id office.msoblackwhitemode.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBlackWhiteWhiteResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant is passed here, where MsoBlackWhiteModeResolver passes None.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBlackWhiteWhite"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is an integer, not the parent type, so this member evaluates to a plain
            ' number.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBlackWhiteModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblackwhitemode.msoblackwhitewhite"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every constant resolver shown shares the image key constant, while each type
            ' resolver uses its own lowercased name.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoBlackWhiteModeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns the fixed integer 9 every time; resolver, scope and context are never read.
            Dim res As Result = IntegerType.Result(9)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
