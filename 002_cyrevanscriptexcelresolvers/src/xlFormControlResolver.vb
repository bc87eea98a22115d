Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Each form control kind is its own exported class, with values 0 to 9 in the order they
''' appear in this file.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlButtonControlResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one action, as a property get.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Only one action is created, so the CanHandle of this single action decides whether a
        ' reference is resolved by this class; no second overload handles forms with arguments.
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        ' The action goes into the inherited _actions collection, and InitializeMetadata does
        ' nothing else, so this one entry is the whole of the class's behaviour.
        _actions.Add(action)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Name is what sets this class apart from the other nine constants, because ResultTypeIds,
    ''' SubjectTypeIds and ImageKeys return the same values in all ten constant classes.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlButtonControl"
        End Get
    End Property

    ''' <summary>
    ''' The result type IntegerType.Id is the same id the action passes to its base constructor, and
    ''' Execute builds its value through IntegerType.Result, so all three agree on an integer.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the form control group type, which is exactly the result type
    ''' XlFormControlResolver declares, so this constant sits one step below that group entry.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is "excel.xlformcontrol" plus the lower-case name, so keep it in step
            ' with Name when renaming.
            Return "excel.xlformcontrol.xlbuttoncontrol"
        End Get
    End Property

    ''' <summary>
    ''' TypeId only forwards to the shared Id, so an instance and the class report the same string
    ''' and only the shared property needs editing.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All ten constants in this file share the image key "constant"; the group entry is the only
    ''' class here with a different key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    ''' <summary>
    ''' Every resolver class nests its own action_noparam; the repeated name does not clash because
    ''' each copy is scoped by a different outer class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The literal "noparam" is the action name handed to the base class, and every action in
        ''' this file passes the same name.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject ExcelXlFormControlType.Id and result IntegerType.Id match the
            ' properties above, so both places must change together.
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Worked case: a bare reference such as xlButtonControl has no parameters, so Has0Params
        ''' is true and this returns True; a form like xlButtonControl(1) makes it return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Zero arguments only; with any argument this action declines.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The result depends only on the literal below, never on scope, context or resolver, so
        ''' every call yields an equal integer result.
        ''' </summary>
        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 0 starts the run 0 to 9 used by this group. No two form control
            ' constants here share a value.
            Dim value As Result = IntegerType.Result(0)
            ' The value is written into the accessor as well as returned, so code holding the
            ' accessor sees the same result as the caller of Execute.
            accessor.result = value
            ' Resolved is set only once the result is in place, and the same object is then
            ' handed back.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the check box constant, value 1 in the 0 to 9 run, with the same single
''' zero-argument action.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlCheckBoxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' As in every constant class, GetProperty is passed here, whereas the group entry builds its
    ''' action with NoAttributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Apart from this literal, the Id and the value 1 in Execute, the class body matches
    ''' xlButtonControlResolver exactly.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlCheckBox"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix before "xlcheckbox" is the same string XlFormControlResolver.Id returns,
            ' followed by a dot and the lower-case constant name.
            Return "excel.xlformcontrol.xlcheckbox"
        End Get
    End Property

    ''' <summary>
    ''' TypeId reads the shared Id rather than repeating the literal, so the two cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result ids here repeat SubjectTypeIds and ResultTypeIds instead of
            ' reading them, so a change to either property must be copied here by hand.
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' As with every constant, a reference with arguments is not handled here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Trace: xlCheckBox with no arguments passes CanHandle, then this builds
        ''' IntegerType.Result(1), stores it in the accessor and returns it.
        ''' </summary>
        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' This is one above xlButtonControl's 0.
            Dim value As Result = IntegerType.Result(1)
            accessor.result = value
            ' Execute has no branch, so resolved is set to True on every call that reaches this
            ' point.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the drop-down constant, value 2.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDropDownResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The single action registered here carries GetProperty, the same attribute as the other
    ''' constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' This name and the lower-case segment of Id below, "xldropdown", differ only in letter case.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlDropDown"
        End Get
    End Property

    ''' <summary>
    ''' An integer result is declared because Execute returns IntegerType.Result(2).
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The drop-down constant applies to the form control group type, as all ten constants in this
    ''' file do.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group prefix plus "xldropdown". It differs from the other ids only
            ' in its last segment.
            Return "excel.xlformcontrol.xldropdown"
        End Get
    End Property

    ''' <summary>
    ''' The instance TypeId and the shared Id return the same string,
    ''' "excel.xlformcontrol.xldropdown".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Drop-down shares the "constant" image key with the other nine constants.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives the form control group type as subject and IntegerType as
        ''' result, in that order.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters gives True; one or more gives False, so such a reference is left for
        ''' another resolver or action to accept.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Values are unique only within one group: xlColumnLabels under the formula label
            ' group also returns 2.
            Dim value As Result = IntegerType.Result(2)
            accessor.result = value
            ' The result is assigned before resolved is set, so the accessor never reports
            ' resolved while result is still empty in this action.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the edit box constant, value 3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlEditBoxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action with GetProperty is registered, so the edit box constant accepts only the bare
    ''' reference.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' "xlEditBox" must stay in step with the "xleditbox" segment of Id, since neither is derived
    ''' from the other.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlEditBox"
        End Get
    End Property

    ''' <summary>
    ''' The declared integer result matches the IntegerType.Result(3) built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject id is the group type shared by all ten constant classes in this file.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    ''' <summary>
    ''' The id is the group id "excel.xlformcontrol" with ".xleditbox" appended.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformcontrol.xleditbox"
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to the shared Id, so both report the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Edit box uses the same "constant" image key as the other constants.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject and result ids match the SubjectTypeIds and ResultTypeIds of the outer class.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params alone decides the match; the resolver, scope and context arguments play no
        ''' part in it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The same 3 is returned by xlFilterTopPercent and xlMixedLabels, but under other
            ' subjects.
            Dim value As Result = IntegerType.Result(3)
            ' The accessor takes the value before resolved is set, the same order as in every
            ' action in this file.
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the group entry offered under the spreadsheet object. Its result type is the subject
''' every form control constant in this file declares.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlFormControlResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The group entry registers exactly one action, like each constant, but with different
    ''' attributes and a different subject and result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' This uses NoAttributes, while each constant uses GetProperty.
        Dim action As New action_noparam(ResolverActionAttributes.NoAttributes)
        _actions.Add(action)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' This name differs from the constants in starting with a capital X, and its Id has no
    ''' trailing segment.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "XlFormControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the group type, not IntegerType, because this entry returns
            ' an object rather than a number.
            Return ExcelXlFormControlType.Id
        End Get
    End Property

    ''' <summary>
    ''' The group is offered on the spreadsheet type, while each constant is offered on the form
    ''' control group type, so the group entry is the one reached first from a spreadsheet.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return cyrevan.script.excel.ExcelType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    ''' <summary>
    ''' This id is the prefix every constant id in this file starts with; each constant adds a dot
    ''' and its lower-case name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformcontrol"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, "excel.xlformcontrol".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The group has its own image key, while the constants all use "constant".
            Return "xlformcontrol"
        End Get
    End Property
#End Region

#Region "action_noparam"
    ''' <summary>
    ''' This action is a separate class from the constants' actions despite sharing the name
    ''' action_noparam, because it is nested in XlFormControlResolver.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject is the spreadsheet object and the result is the form control group,
            ' the reverse of the pair the constants use.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFormControlType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The same zero-argument rule applies as for the constants, so the group is
            ' reached by its bare name.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike the constants, no IntegerType.Result call is made here, so the returned value
        ''' carries no number.
        ''' </summary>
        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' This is a bare Result whose only content is the type id; no integer is attached.
            Dim value As Result = New Result()
            ' TypeId is the only member set, and it equals the SubjectTypeIds every constant
            ' declares, so the returned value has the type those constants take as their subject.
            value.TypeId = ExcelXlFormControlType.Id
            accessor.result = value
            ' The result is stored first and resolved marked after, matching every other
            ' action here.
            accessor.resolved = True
            ' The accessor's result is returned, which is the same object just built in this
            ' method.
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the group box constant, value 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlGroupBoxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One GetProperty action is registered for the group box constant, with no form that takes
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Only this name, the Id and the value 4 distinguish this class from the other constants.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            Return "xlGroupBox"
        End Get
    End Property

    ''' <summary>
    ''' The integer result type matches the IntegerType.Result(4) built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Like every constant, the group box applies to the form control group type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group id plus ".xlgroupbox".
            Return "excel.xlformcontrol.xlgroupbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId forwards to the shared Id, so the two always match.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject and result passed here repeat those of the outer class and must change
        ''' together with them.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Worked case: xlGroupBox with no arguments returns True; xlGroupBox("x") returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 4 follows xlEditBox's 3.
            Dim value As Result = IntegerType.Result(4)
            accessor.result = value
            ' resolved is set only after accessor.result already holds the value 4.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the label constant, value 5. It belongs to the form control group and not to the
''' formula label constants, despite the similar name.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLabelResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action with GetProperty is registered, as for every constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            ' The name "xlLabel" must keep the lower-case form "xllabel" used in the Id below.
            Return "xlLabel"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer result, matching IntegerType.Result(5) in Execute.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the form control group type, the result type of
            ' XlFormControlResolver.
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group id with ".xllabel" appended.
            Return "excel.xlformcontrol.xllabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Subject is the form control group type and result is IntegerType, the same pair as every
        ''' constant here.
        ''' </summary>
        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any parameter makes this return False, so xlLabel accepts only the bare form.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 5 follows xlGroupBox's 4.
            Dim value As Result = IntegerType.Result(5)
            accessor.result = value
            ' The order of result first and resolved second matches every other action in this
            ' file.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the list box constant, value 6.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlListBoxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One GetProperty action is registered for the list box constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            ' This name and the ".xllistbox" segment of Id differ only in case.
            Return "xlListBox"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The integer result matches IntegerType.Result(6) in Execute.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group id plus ".xllistbox".
            Return "excel.xlformcontrol.xllistbox"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The base constructor gets the same subject and result ids as the outer class's
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Trace: a bare xlListBox passes CanHandle, then this stores IntegerType.Result(6) in the
        ''' accessor, marks it resolved and returns it.
        ''' </summary>
        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 6 follows xlLabel's 5.
            Dim value As Result = IntegerType.Result(6)
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the option button constant, value 7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOptionButtonResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One GetProperty action is registered, so only the bare option button reference resolves
    ''' here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            ' Name, Id and the value 7 are the only parts that differ from the other constants.
            Return "xlOptionButton"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group id plus ".xloptionbutton".
            Return "excel.xlformcontrol.xloptionbutton"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Subject and result match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters returns True; any other count returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 7 follows xlListBox's 6.
            Dim value As Result = IntegerType.Result(7)
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the scroll bar constant, value 8.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlScrollBarResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One GetProperty action is registered for the scroll bar constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            ' "xlScrollBar" pairs with the lower-case segment "xlscrollbar" of Id.
            Return "xlScrollBar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group id plus ".xlscrollbar".
            Return "excel.xlformcontrol.xlscrollbar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The ids given here repeat those of the outer class and must change together with
            ' them.
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The value 8 is fixed, so each call returns an equal integer result whatever the scope.
        ''' </summary>
        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 8 follows xlOptionButton's 7.
            Dim value As Result = IntegerType.Result(8)
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class


''' <summary>
''' This is the spinner constant, value 9, the last of the run.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlSpinnerResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One GetProperty action is registered for the spinner constant, the last in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GetProperty)
        _actions.Add(action)
    End Sub

#Region "Properties"
    Public Overloads Overrides ReadOnly Property Name As String
        Get
            ' The name must keep its lower-case twin "xlspinner" in Id.
            Return "xlSpinner"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormControlType.Id
        End Get
    End Property
#End Region

#Region "Object Information & Metadata"
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group id plus ".xlspinner".
            Return "excel.xlformcontrol.xlspinner"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Subject is the form control group type and result is IntegerType, as in the outer
            ' class.
            MyBase.New("noparam", attributes, ExcelXlFormControlType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Worked case: xlSpinner with no arguments returns True; xlSpinner(2) returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' The value 9 closes the run, so a new control kind added here needs a value not
            ' yet taken in this group.
            Dim value As Result = IntegerType.Result(9)
            accessor.result = value
            ' resolved is set after the value 9 is stored in the accessor, the same order as in
            ' every action here.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region ' action_noparam

End Class
