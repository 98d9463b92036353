''' <summary>
''' The ribbon toggle that shows and hides the task pane. Office calls the callbacks that the XML
''' names.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class ForecastRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    Private ribbon As Microsoft.Office.Core.IRibbonUI
    Private paneShown As Boolean

    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        Return <customUI xmlns="http://schemas.microsoft.com/office/2009/07/customui" onLoad="Ribbon_Load">
                   <ribbon>
                       <tabs>
                           <tab id="JalnerelTab" label="Jalnerel">
                               <group id="SmsGroup" label="Sms">
                                   <toggleButton id="TogglePane" label="Send Sms" onAction="TogglePane_Click" getPressed="TogglePane_GetPressed"/>
                               </group>
                           </tab>
                       </tabs>
                   </ribbon>
               </customUI>.ToString()
    End Function

    Public Sub Ribbon_Load(ByVal ribbonUI As Microsoft.Office.Core.IRibbonUI)
        ribbon = ribbonUI
    End Sub

    Public Sub TogglePane_Click(ByVal control As Microsoft.Office.Core.IRibbonControl, ByVal pressed As Boolean)
        Globals.ThisAddIn.ShowTaskPane(pressed)
    End Sub

    Public Function TogglePane_GetPressed(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return paneShown
    End Function

    ''' <summary>
    ''' Records whether the pane is shown and has Office ask getPressed again. Startup may call this
    ''' before Office loads the ribbon.
    ''' </summary>
    Friend Sub UpdateState(ByVal visible As Boolean)
        paneShown = visible
        If ribbon IsNot Nothing Then
            ribbon.InvalidateControl("TogglePane")
        End If
    End Sub

End Class
