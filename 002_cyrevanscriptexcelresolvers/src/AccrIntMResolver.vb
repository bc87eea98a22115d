' Exposes the worksheet AccrIntM call to scripts as a resolver exported through MEF under
' IElementResolver. InitializeMetadata registers one action with five loosely typed argument
' slots. At run time the action's CanHandle accepts a step only when the previous step produced a
' worksheet-function object. Execute then calls AccrIntM on that object, late-bound, with four or
' five parsed arguments. The returned value is wrapped as a Double result and stored on the
' accessor, which is how the next step in the chain receives it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.uia.office


'Returns the accrued interest for a security that pays 
'interest at maturity.


'Syntax

'AccrIntM(Issue, Settlement, Rate, Par, Basis)
'Issue, Settlement, Rate, and Par are the same as for the 
'AccrInt worksheet function, except that Settlement is 
'always the security maturity date.
'Basis is the day-count basis to use.


<Export(GetType(IElementResolver))>
Public Class AccrIntMResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action As ElementResolverAction
        Dim p As ElementResolverParameter

        ' The action is built with attributes 0 and receives Arg1 to Arg5 in order, each typed as
        ' a plain object, so converting the values is left to ParseAccessorParam in Execute.
        action = New action_worksheetfunction_accrintm(0)
        p = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(p)
        p = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(p)
        ' The action is added to the inherited _actions list only after all of its parameters are
        ' attached.
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AccrIntM"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so both name the resolver by the same key.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.accrintm"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "accrintm"
        End Get
    End Property

    Public Class action_worksheetfunction_accrintm
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Gating on the previous result's type id keeps this action to worksheet-function
            ' subjects, since Execute calls AccrIntM on that object without any further check.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            Dim o As Object

            ' The four-argument form leaves out Basis and the five-argument form passes it. When
            ' neither count matches, no call is made, resolved is left as it was, and whatever
            ' accessor.result already held is returned.
            If accessor.Has4Params Then

                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)

                ' Because xo is typed Object, this call is bound at run time, so an argument
                ' mismatch shows up as an exception from the callee rather than at compile time.
                o = xo.AccrIntM(p1, p2, p3, p4)
                accessor.result = DoubleType.Result(o)

                accessor.resolved = True

            ElseIf accessor.Has5Params Then

                Dim xo As Object = accessor.prev.result.Obj
                Dim p1 As Object = ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ParseAccessorParam(accessor.param5)

                o = xo.AccrIntM(p1, p2, p3, p4, p5)
                accessor.result = DoubleType.Result(o)

                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
