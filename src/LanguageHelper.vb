' Switches the current thread to a named culture and reapplies a form's localized resources so its
' text and layout follow that culture. The form gets its "$this" entries first, then one resource
' manager is passed down a recursive walk that matches controls by Name, branches from ToolStrips
' into their items, and descends into drop-down sub-items.
Imports System
Imports System.CodeDom
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports System.Windows.Forms

Public Class LanguageHelper
    Public Shared Function SetLanguage(ByVal languageName As String, ByVal frm As Form) As Boolean
        Try
            ' The UI culture must be set before ApplyResources runs, since resources are looked up
            ' in the current UI culture; an unknown culture name throws here, and the method
            ' returns False.
            System.Threading.Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.GetCultureInfo(languageName)
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.GetCultureInfo(languageName)

            ' Resources are found by the form's runtime type, so a derived form reads its own
            ' resources.
            Dim res As New ComponentResourceManager(frm.GetType)

            res.ApplyResources(frm, "$this")

            '循环，国际化所有窗体控件 
            ApplyResource(frm, res)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '循环，对窗体所有控件应用Resource
    Private Shared Sub ApplyResource(ByVal control As Control, ByVal res As ComponentResourceManager)
        Dim c As Control
        For Each c In control.Controls

            res.ApplyResources(c, c.Name)
            '递归，对每个控件应用Resource
            ApplyResource(c, res)

            '对控件正常应用Resource后，绝大多数国际化工作已经完成，但有两种控件例外
            '一是ToolStrip控件（包括MenuStrip、StatusStrip等），二是ToolStrip的子项ToolStripItem控件

            If c.GetType Is GetType(ToolStrip) Or c.GetType.IsSubclassOf(GetType(ToolStrip)) Then
                ' The cast selects the ToolStrip overload, because a strip's items are not in its
                ' Controls collection.
                ApplyResource(CType(c, ToolStrip), res)
            End If
        Next
    End Sub

    Private Shared Sub ApplyResource(ByVal toolstrip As ToolStrip, ByVal resources As ComponentResourceManager)
        Dim tsi As ToolStripItem

        If toolstrip.Items.Count > 0 Then
            For Each tsi In toolstrip.Items
                ApplyResource(tsi, resources)
            Next
        End If
    End Sub

    Private Shared Sub ApplyResource(ByVal item As ToolStripItem, ByVal resources As ComponentResourceManager)
        resources.ApplyResources(item, item.Name)
        ' ToolStripDropDownItem is abstract, so this matches menu items and drop-down or split
        ' buttons, whose sub-items are walked to any depth.
        If item.GetType.IsSubclassOf(GetType(ToolStripDropDownItem)) Then
            Dim dropdownItem As ToolStripDropDownItem = CType(item, ToolStripDropDownItem)
            If dropdownItem.DropDownItems.Count > 0 Then
                For Each tsi As ToolStripItem In dropdownItem.DropDownItems
                    ApplyResource(tsi, resources)
                Next
            End If
        End If
    End Sub
End Class
