' Declares one event-handler delegate for each operation of the com.cytatro.www service proxy:
' syncPapers, getAds, isDonationEnable, getWebsiteURL, getUpdateStatus, getLastVersion,
' syncStatistics, syncClosed and syncFailedSearches. Each delegate takes the sender and an
' event-args object named after the same operation. A handler of the matching type receives the
' result of that operation's call, so changing a signature here breaks every handler attached to
' it. Option Explicit On requires every variable to be declared, while Option Strict Off still
' allows implicit narrowing conversions and late binding in this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.cytatro.www
    
    ''' <summary>
    ''' The GeneratedCodeAttribute marks each delegate as produced by the System.Web.Services proxy
    ''' tooling. Every delegate below follows the same pattern.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub syncPapersCompletedEventHandler(ByVal sender As Object, ByVal e As syncPapersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub getAdsCompletedEventHandler(ByVal sender As Object, ByVal e As getAdsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub isDonationEnableCompletedEventHandler(ByVal sender As Object, ByVal e As isDonationEnableCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub getWebsiteURLCompletedEventHandler(ByVal sender As Object, ByVal e As getWebsiteURLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub getUpdateStatusCompletedEventHandler(ByVal sender As Object, ByVal e As getUpdateStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub getLastVersionCompletedEventHandler(ByVal sender As Object, ByVal e As getLastVersionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub syncStatisticsCompletedEventHandler(ByVal sender As Object, ByVal e As syncStatisticsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub syncClosedCompletedEventHandler(ByVal sender As Object, ByVal e As syncClosedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub syncFailedSearchesCompletedEventHandler(ByVal sender As Object, ByVal e As syncFailedSearchesCompletedEventArgs)
    
End Namespace
