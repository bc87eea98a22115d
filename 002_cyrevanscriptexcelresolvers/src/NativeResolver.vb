' Exports through MEF one resolver that, when the previous script step produced an
' ExcelOLEDBErrorType value, reads that object's Native member and returns it wrapped as
' IntegerType. InitializeMetadata registers the single action. CanHandle gates on the previous
' result's type id, and Execute performs the late-bound read, stores the wrapped value on the
' accessor and flags it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class NativeResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim oledberror_native = New action_oledberror_native(ResolverActionAttributes.None)
        _actions.Add(oledberror_native)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Native"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOLEDBErrorType.Id
        End Get
    End Property

    ''' <summary>
    ''' This result id matches the IntegerType.Id passed to the nested action's base constructor;
    ''' change both together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.native"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "native"
        End Get
    End Property

    Public Class action_oledberror_native
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId equals ExcelOLEDBErrorType.Id.
            If (accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prevResult As Object = accessor.prev.result.Obj
            ' This is a late-bound read on an Object. IntegerType.Result receives whatever Native
            ' returns, with no conversion done in this method.
            Dim subject As Object = prevResult.Native
            accessor.result = IntegerType.Result(subject)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
