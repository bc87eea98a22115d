' Supplies xlWindows, an integer constant reached from the ExcelXlPlatformType value that
' XlPlatformResolver yields. Accessed without arguments, it resolves to 2. Its platform siblings
' are xlMacintosh at 1 and xlMSDOS at 3. The outer class advertises metadata, and the nested
' action filters parameterless access and produces the integer.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' Exported through MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWindowsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable here, whereas XlPlatformResolver passes None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWindows"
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
    ''' Dotted child of "excel.xlplatform"; TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlplatform.xlwindows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is the platform type and the result is an integer, matching the
            ' properties above.
            MyBase.New("noparam", attributes, ExcelXlPlatformType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter causes the action to decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: zero-parameter access yields IntegerType.Result(2), which is stored on the
            ' accessor, marked resolved and returned.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
