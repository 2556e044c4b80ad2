' The example host: does the part of the add-in's options window that loads a module's property
' page. It makes the page by its ProgId, hands itself over with SetHost and drives it through
' IModulePropAPI; the page calls back OutlookApplication, Engine, OnStatusChange and SetHotHelp.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports ElnetoInterfaceEngine

Public Class HostForm
    Inherits Form
    Implements IEngineAPI

    Private ReadOnly m_outlook As New Outlook.Application
    ''' <summary>
    ''' Created from its ProgId through COM; the same object must also be a Control, since the
    ''' constructor casts it to one and docks it in the form.
    ''' </summary>
    Private ReadOnly m_page As IModulePropAPI = CreateObject("UC1_NET.UC1")
    Private ReadOnly cmdApply As New Button With {.Name = "cmdApply", .Text = "Apply", .Enabled = False}
    Private ReadOnly chkEnabled As New CheckBox With {.Name = "chkEnabled", .Text = "Enabled", .Checked = True}
    Private ReadOnly lblHelp As New Label With {.Name = "lblHelp", .Dock = DockStyle.Bottom, .Height = 40, .BorderStyle = BorderStyle.Fixed3D}

    Public Sub New()
        Dim page As Control = CType(m_page, Control)
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 32}

        Text = "Options"
        ' Room for the page plus 72 pixels: the 32-pixel button panel and the 40-pixel help label,
        ' both docked at the bottom.
        ClientSize = New Drawing.Size(page.Width, page.Height + 72)
        page.Dock = DockStyle.Fill
        pnlButtons.Controls.AddRange(New Control() {cmdApply, chkEnabled})
        Controls.AddRange(New Control() {page, pnlButtons, lblHelp})

        AddHandler cmdApply.Click, Sub()
                                       ' Apply first, then OnStatusChange, so the Apply button
                                       ' stays enabled only if the page still reports Dirty.
                                       m_page.Apply()
                                       OnStatusChange()
                                   End Sub
        AddHandler chkEnabled.CheckedChanged, Sub() m_page.Enabled = chkEnabled.Checked
        ' Leaving the page asks it, through SendPropMessage, to reset its help text.
        AddHandler page.MouseLeave, Sub() m_page.SendPropMessage("ResetHelpText", "")
        ' Handed over only once the page is laid out and the handlers are wired, so callbacks into
        ' OnStatusChange or SetHotHelp find the controls in place.
        m_page.SetHost(Me)
    End Sub

    Public ReadOnly Property OutlookApplication As Outlook.Application
        Get
            Return m_outlook
        End Get
    End Property

    Public ReadOnly Property Engine As IEngineAPI
        Get
            ' The form itself serves as the engine, since it implements IEngineAPI.
            Return Me
        End Get
    End Property

    Public Sub OnStatusChange()
        cmdApply.Enabled = m_page.Dirty
    End Sub

    Public Sub SetHotHelp(ByVal help As String, ByVal errorState As String)
        lblHelp.Text = help
    End Sub

    Public Function YSGetFolder(ByVal entryId As String, ByVal storeId As String) As Outlook.MAPIFolder Implements IEngineAPI.YSGetFolder
        ' Any failure of the lookup becomes Nothing, as IEngineAPI describes for a folder that
        ' can't be opened.
        Try
            Return m_outlook.GetNamespace("MAPI").GetFolderFromID(entryId, storeId)
        Catch
            Return Nothing
        End Try
    End Function

End Class

Module Program
    Sub Main()
        Application.Run(New HostForm())
    End Sub
End Module
