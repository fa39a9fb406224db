' Stand-in for the program's hidden strings.
' The program hides its own strings behind StringTable calls. By the owner's rule none of them is
' decoded, replaced by plain text, or given a working decoder: each member hands back its own name,
' an opaque key, so a job that needs a hidden string's real value (a connection string, a stored
' procedure's name, a file path) stops there.
Namespace Global.App.Resources
''' <summary>
''' Every member is a parameterless Public Function whose result is built by NameOf, which the
''' compiler turns into a constant string holding the identifier exactly as spelled in its argument.
''' A result therefore never varies between calls, is never Nothing or empty, and costs no run-time
''' work. Because compile-time constants are interned, repeated calls hand back the same string
''' instance. Members of a VB Module are shared and promoted to the enclosing namespace, so code
''' that imports App.Resources can call these without the StringTable prefix.
''' </summary>
Public Module StringTable

    ''' <summary>
    ''' Worked example: NameOf(DecodeString225) evaluates to the nine-plus-three-character text
    ''' "DecodeString225", so any caller receives that exact string. The function and the NameOf
    ''' argument must keep the same spelling. Renaming the function through the IDE updates both,
    ''' but changing only one breaks the build, since NameOf needs a name that resolves.
    ''' </summary>
    Public Function DecodeString225() As String
        ' The argument names the enclosing function itself, which NameOf allows; it reads the
        ' symbol's name and does not call the function, so there is no recursion here.
        Return NameOf(DecodeString225)
    End Function

    Public Function DecodeString226() As String
        Return NameOf(DecodeString226)
    End Function

    Public Function DecodeString227() As String
        Return NameOf(DecodeString227)
    End Function

    Public Function DecodeString228() As String
        Return NameOf(DecodeString228)
    End Function

    Public Function DecodeString229() As String
        Return NameOf(DecodeString229)
    End Function

    Public Function DecodeString230() As String
        Return NameOf(DecodeString230)
    End Function

    Public Function DecodeString231() As String
        Return NameOf(DecodeString231)
    End Function

    Public Function DecodeString232() As String
        Return NameOf(DecodeString232)
    End Function

    Public Function DecodeString233() As String
        Return NameOf(DecodeString233)
    End Function

    Public Function DecodeString234() As String
        Return NameOf(DecodeString234)
    End Function

    Public Function DecodeString235() As String
        Return NameOf(DecodeString235)
    End Function

    Public Function DecodeString236() As String
        Return NameOf(DecodeString236)
    End Function

    Public Function DecodeString237() As String
        Return NameOf(DecodeString237)
    End Function

    Public Function DecodeString238() As String
        Return NameOf(DecodeString238)
    End Function

    Public Function DecodeString239() As String
        Return NameOf(DecodeString239)
    End Function

    Public Function DecodeString240() As String
        Return NameOf(DecodeString240)
    End Function

    Public Function DecodeString241() As String
        Return NameOf(DecodeString241)
    End Function

    Public Function DecodeString242() As String
        Return NameOf(DecodeString242)
    End Function

    Public Function DecodeString243() As String
        Return NameOf(DecodeString243)
    End Function

    Public Function DecodeString244() As String
        Return NameOf(DecodeString244)
    End Function

    Public Function DecodeString245() As String
        Return NameOf(DecodeString245)
    End Function

    Public Function DecodeString246() As String
        Return NameOf(DecodeString246)
    End Function

    Public Function DecodeString247() As String
        Return NameOf(DecodeString247)
    End Function

    Public Function DecodeString248() As String
        Return NameOf(DecodeString248)
    End Function

    Public Function DecodeString249() As String
        Return NameOf(DecodeString249)
    End Function

    Public Function DecodeString250() As String
        Return NameOf(DecodeString250)
    End Function

    Public Function DecodeString251() As String
        Return NameOf(DecodeString251)
    End Function

    Public Function DecodeString252() As String
        Return NameOf(DecodeString252)
    End Function

    Public Function DecodeString253() As String
        Return NameOf(DecodeString253)
    End Function

    Public Function DecodeString254() As String
        Return NameOf(DecodeString254)
    End Function

    Public Function DecodeString255() As String
        Return NameOf(DecodeString255)
    End Function

    Public Function DecodeString256() As String
        Return NameOf(DecodeString256)
    End Function

    Public Function DecodeString257() As String
        Return NameOf(DecodeString257)
    End Function

    Public Function DecodeString258() As String
        Return NameOf(DecodeString258)
    End Function

    Public Function DecodeString259() As String
        Return NameOf(DecodeString259)
    End Function

    Public Function DecodeString260() As String
        Return NameOf(DecodeString260)
    End Function

    Public Function DecodeString261() As String
        Return NameOf(DecodeString261)
    End Function

    Public Function DecodeString262() As String
        Return NameOf(DecodeString262)
    End Function

    Public Function DecodeString263() As String
        Return NameOf(DecodeString263)
    End Function

    Public Function DecodeString264() As String
        Return NameOf(DecodeString264)
    End Function

    Public Function DecodeString265() As String
        Return NameOf(DecodeString265)
    End Function

    Public Function DecodeString266() As String
        Return NameOf(DecodeString266)
    End Function

    Public Function DecodeString267() As String
        Return NameOf(DecodeString267)
    End Function

    Public Function DecodeString268() As String
        Return NameOf(DecodeString268)
    End Function

    Public Function DecodeString269() As String
        Return NameOf(DecodeString269)
    End Function

    Public Function DecodeString270() As String
        Return NameOf(DecodeString270)
    End Function

    Public Function DecodeString271() As String
        Return NameOf(DecodeString271)
    End Function

    Public Function DecodeString272() As String
        Return NameOf(DecodeString272)
    End Function

    Public Function DecodeString273() As String
        Return NameOf(DecodeString273)
    End Function

    Public Function DecodeString274() As String
        Return NameOf(DecodeString274)
    End Function

    Public Function DecodeString275() As String
        Return NameOf(DecodeString275)
    End Function

    Public Function DecodeString276() As String
        Return NameOf(DecodeString276)
    End Function

    Public Function DecodeString277() As String
        Return NameOf(DecodeString277)
    End Function

    Public Function DecodeString278() As String
        Return NameOf(DecodeString278)
    End Function

    Public Function DecodeString279() As String
        Return NameOf(DecodeString279)
    End Function

    Public Function DecodeString280() As String
        Return NameOf(DecodeString280)
    End Function

    Public Function DecodeString281() As String
        Return NameOf(DecodeString281)
    End Function

    Public Function DecodeString282() As String
        Return NameOf(DecodeString282)
    End Function

    Public Function DecodeString283() As String
        Return NameOf(DecodeString283)
    End Function

    Public Function DecodeString284() As String
        Return NameOf(DecodeString284)
    End Function

    Public Function DecodeString285() As String
        Return NameOf(DecodeString285)
    End Function

    Public Function DecodeString286() As String
        Return NameOf(DecodeString286)
    End Function

    Public Function DecodeString287() As String
        Return NameOf(DecodeString287)
    End Function

    Public Function DecodeString288() As String
        Return NameOf(DecodeString288)
    End Function

    Public Function DecodeString289() As String
        Return NameOf(DecodeString289)
    End Function

    Public Function DecodeString290() As String
        Return NameOf(DecodeString290)
    End Function

    Public Function DecodeString291() As String
        Return NameOf(DecodeString291)
    End Function

    Public Function DecodeString292() As String
        Return NameOf(DecodeString292)
    End Function

    Public Function DecodeString293() As String
        Return NameOf(DecodeString293)
    End Function

    Public Function DecodeString294() As String
        Return NameOf(DecodeString294)
    End Function

    Public Function DecodeString295() As String
        Return NameOf(DecodeString295)
    End Function

    Public Function DecodeString296() As String
        Return NameOf(DecodeString296)
    End Function

    Public Function DecodeString297() As String
        Return NameOf(DecodeString297)
    End Function

    Public Function DecodeString298() As String
        Return NameOf(DecodeString298)
    End Function

    Public Function DecodeString299() As String
        Return NameOf(DecodeString299)
    End Function

    Public Function DecodeString300() As String
        Return NameOf(DecodeString300)
    End Function

    Public Function DecodeString301() As String
        Return NameOf(DecodeString301)
    End Function

    Public Function DecodeString302() As String
        Return NameOf(DecodeString302)
    End Function

    Public Function DecodeString303() As String
        Return NameOf(DecodeString303)
    End Function

    Public Function DecodeString304() As String
        Return NameOf(DecodeString304)
    End Function

    ''' <summary>
    ''' The DecodeStringAt family follows the same rule as the numbered members above. For example,
    ''' this member returns "DecodeStringAt0Length8", with every digit and letter of the identifier
    ''' carried into the string unchanged.
    ''' </summary>
    Public Function DecodeStringAt0Length8() As String
        Return NameOf(DecodeStringAt0Length8)
    End Function

    Public Function DecodeStringAt10080Length60() As String
        Return NameOf(DecodeStringAt10080Length60)
    End Function

    Public Function DecodeStringAt10616Length46() As String
        Return NameOf(DecodeStringAt10616Length46)
    End Function

    Public Function DecodeStringAt10718Length18() As String
        Return NameOf(DecodeStringAt10718Length18)
    End Function

    Public Function DecodeStringAt10978Length18() As String
        Return NameOf(DecodeStringAt10978Length18)
    End Function

    Public Function DecodeStringAt11068Length18() As String
        Return NameOf(DecodeStringAt11068Length18)
    End Function

    Public Function DecodeStringAt11732Length22() As String
        Return NameOf(DecodeStringAt11732Length22)
    End Function

    Public Function DecodeStringAt11996Length50() As String
        Return NameOf(DecodeStringAt11996Length50)
    End Function

    Public Function DecodeStringAt12230Length50() As String
        Return NameOf(DecodeStringAt12230Length50)
    End Function

    Public Function DecodeStringAt13272Length18() As String
        Return NameOf(DecodeStringAt13272Length18)
    End Function

    Public Function DecodeStringAt13348Length50() As String
        Return NameOf(DecodeStringAt13348Length50)
    End Function

    Public Function DecodeStringAt13724Length4() As String
        Return NameOf(DecodeStringAt13724Length4)
    End Function

    Public Function DecodeStringAt13904Length30() As String
        Return NameOf(DecodeStringAt13904Length30)
    End Function

    Public Function DecodeStringAt13944Length8() As String
        Return NameOf(DecodeStringAt13944Length8)
    End Function

    Public Function DecodeStringAt1454Length216() As String
        Return NameOf(DecodeStringAt1454Length216)
    End Function

    Public Function DecodeStringAt16258Length22() As String
        Return NameOf(DecodeStringAt16258Length22)
    End Function

    Public Function DecodeStringAt16262Length18() As String
        Return NameOf(DecodeStringAt16262Length18)
    End Function

    Public Function DecodeStringAt16332Length50() As String
        Return NameOf(DecodeStringAt16332Length50)
    End Function

    Public Function DecodeStringAt16472Length190() As String
        Return NameOf(DecodeStringAt16472Length190)
    End Function

    Public Function DecodeStringAt1670Length36() As String
        Return NameOf(DecodeStringAt1670Length36)
    End Function

    Public Function DecodeStringAt16718Length6() As String
        Return NameOf(DecodeStringAt16718Length6)
    End Function

    Public Function DecodeStringAt1706Length44() As String
        Return NameOf(DecodeStringAt1706Length44)
    End Function

    Public Function DecodeStringAt17154Length6() As String
        Return NameOf(DecodeStringAt17154Length6)
    End Function

    Public Function DecodeStringAt17590Length36() As String
        Return NameOf(DecodeStringAt17590Length36)
    End Function

    Public Function DecodeStringAt178Length24() As String
        Return NameOf(DecodeStringAt178Length24)
    End Function

    Public Function DecodeStringAt18600Length44() As String
        Return NameOf(DecodeStringAt18600Length44)
    End Function

    Public Function DecodeStringAt18956Length12() As String
        Return NameOf(DecodeStringAt18956Length12)
    End Function

    ''' <summary>
    ''' This member and the next one differ only in their final digits. One returns
    ''' "DecodeStringAt19010Length38" and the other "DecodeStringAt19010Length40". Telling their
    ''' results apart needs a comparison over the whole string, because a test on any shared leading
    ''' portion matches both.
    ''' </summary>
    Public Function DecodeStringAt19010Length38() As String
        Return NameOf(DecodeStringAt19010Length38)
    End Function

    ''' <summary>
    ''' VB forbids two parameterless functions with the same name in one module, and it compares
    ''' names without regard to case. Every name here is therefore unique ignoring case, and so is
    ''' every string this module can return, which makes the results usable as distinct keys.
    ''' </summary>
    Public Function DecodeStringAt19010Length40() As String
        Return NameOf(DecodeStringAt19010Length40)
    End Function

    Public Function DecodeStringAt19290Length22() As String
        Return NameOf(DecodeStringAt19290Length22)
    End Function

    Public Function DecodeStringAt19380Length44() As String
        Return NameOf(DecodeStringAt19380Length44)
    End Function

    Public Function DecodeStringAt21464Length6() As String
        Return NameOf(DecodeStringAt21464Length6)
    End Function

    Public Function DecodeStringAt22356Length32() As String
        Return NameOf(DecodeStringAt22356Length32)
    End Function

    Public Function DecodeStringAt2266Length18() As String
        Return NameOf(DecodeStringAt2266Length18)
    End Function

    Public Function DecodeStringAt2314Length30() As String
        Return NameOf(DecodeStringAt2314Length30)
    End Function

    Public Function DecodeStringAt2344Length34() As String
        Return NameOf(DecodeStringAt2344Length34)
    End Function

    Public Function DecodeStringAt23458Length112() As String
        Return NameOf(DecodeStringAt23458Length112)
    End Function

    Public Function DecodeStringAt2378Length34() As String
        Return NameOf(DecodeStringAt2378Length34)
    End Function

    Public Function DecodeStringAt23996Length50() As String
        Return NameOf(DecodeStringAt23996Length50)
    End Function

    Public Function DecodeStringAt24462Length22() As String
        Return NameOf(DecodeStringAt24462Length22)
    End Function

    Public Function DecodeStringAt2474Length18() As String
        Return NameOf(DecodeStringAt2474Length18)
    End Function

    Public Function DecodeStringAt24864Length58() As String
        Return NameOf(DecodeStringAt24864Length58)
    End Function

    Public Function DecodeStringAt24982Length88() As String
        Return NameOf(DecodeStringAt24982Length88)
    End Function

    Public Function DecodeStringAt26108Length32() As String
        Return NameOf(DecodeStringAt26108Length32)
    End Function

    Public Function DecodeStringAt26624Length14() As String
        Return NameOf(DecodeStringAt26624Length14)
    End Function

    Public Function DecodeStringAt26638Length54() As String
        Return NameOf(DecodeStringAt26638Length54)
    End Function

    Public Function DecodeStringAt26844Length88() As String
        Return NameOf(DecodeStringAt26844Length88)
    End Function

    Public Function DecodeStringAt27970Length26() As String
        Return NameOf(DecodeStringAt27970Length26)
    End Function

    Public Function DecodeStringAt28060Length38() As String
        Return NameOf(DecodeStringAt28060Length38)
    End Function

    Public Function DecodeStringAt28188Length48() As String
        Return NameOf(DecodeStringAt28188Length48)
    End Function

    Public Function DecodeStringAt28196Length32() As String
        Return NameOf(DecodeStringAt28196Length32)
    End Function

    Public Function DecodeStringAt28264Length10() As String
        Return NameOf(DecodeStringAt28264Length10)
    End Function

    Public Function DecodeStringAt2882Length154() As String
        Return NameOf(DecodeStringAt2882Length154)
    End Function

    Public Function DecodeStringAt29572Length46() As String
        Return NameOf(DecodeStringAt29572Length46)
    End Function

    Public Function DecodeStringAt30024Length14() As String
        Return NameOf(DecodeStringAt30024Length14)
    End Function

    Public Function DecodeStringAt30260Length8() As String
        Return NameOf(DecodeStringAt30260Length8)
    End Function

    Public Function DecodeStringAt31310Length60() As String
        Return NameOf(DecodeStringAt31310Length60)
    End Function

    Public Function DecodeStringAt31526Length20() As String
        Return NameOf(DecodeStringAt31526Length20)
    End Function

    Public Function DecodeStringAt31546Length8() As String
        Return NameOf(DecodeStringAt31546Length8)
    End Function

    Public Function DecodeStringAt31650Length34() As String
        Return NameOf(DecodeStringAt31650Length34)
    End Function

    Public Function DecodeStringAt31808Length214() As String
        Return NameOf(DecodeStringAt31808Length214)
    End Function

    Public Function DecodeStringAt32092Length32() As String
        Return NameOf(DecodeStringAt32092Length32)
    End Function

    Public Function DecodeStringAt32092Length38() As String
        Return NameOf(DecodeStringAt32092Length38)
    End Function

    Public Function DecodeStringAt32288Length102() As String
        Return NameOf(DecodeStringAt32288Length102)
    End Function

    Public Function DecodeStringAt32724Length46() As String
        Return NameOf(DecodeStringAt32724Length46)
    End Function

    Public Function DecodeStringAt32Length2() As String
        Return NameOf(DecodeStringAt32Length2)
    End Function

    Public Function DecodeStringAt33494Length82() As String
        Return NameOf(DecodeStringAt33494Length82)
    End Function

    Public Function DecodeStringAt34260Length18() As String
        Return NameOf(DecodeStringAt34260Length18)
    End Function

    Public Function DecodeStringAt34280Length16() As String
        Return NameOf(DecodeStringAt34280Length16)
    End Function

    Public Function DecodeStringAt35130Length12() As String
        Return NameOf(DecodeStringAt35130Length12)
    End Function

    Public Function DecodeStringAt35682Length10() As String
        Return NameOf(DecodeStringAt35682Length10)
    End Function

    Public Function DecodeStringAt36454Length14() As String
        Return NameOf(DecodeStringAt36454Length14)
    End Function

    Public Function DecodeStringAt36784Length22() As String
        Return NameOf(DecodeStringAt36784Length22)
    End Function

    Public Function DecodeStringAt36906Length62() As String
        Return NameOf(DecodeStringAt36906Length62)
    End Function

    Public Function DecodeStringAt37016Length102() As String
        Return NameOf(DecodeStringAt37016Length102)
    End Function

    Public Function DecodeStringAt37642Length12() As String
        Return NameOf(DecodeStringAt37642Length12)
    End Function

    Public Function DecodeStringAt37642Length24() As String
        Return NameOf(DecodeStringAt37642Length24)
    End Function

    Public Function DecodeStringAt37666Length96() As String
        Return NameOf(DecodeStringAt37666Length96)
    End Function

    Public Function DecodeStringAt3798Length22() As String
        Return NameOf(DecodeStringAt3798Length22)
    End Function

    Public Function DecodeStringAt38048Length162() As String
        Return NameOf(DecodeStringAt38048Length162)
    End Function

    Public Function DecodeStringAt3848Length38() As String
        Return NameOf(DecodeStringAt3848Length38)
    End Function

    Public Function DecodeStringAt38678Length16() As String
        Return NameOf(DecodeStringAt38678Length16)
    End Function

    Public Function DecodeStringAt38712Length34() As String
        Return NameOf(DecodeStringAt38712Length34)
    End Function

    Public Function DecodeStringAt38914Length32() As String
        Return NameOf(DecodeStringAt38914Length32)
    End Function

    Public Function DecodeStringAt39726Length206() As String
        Return NameOf(DecodeStringAt39726Length206)
    End Function

    Public Function DecodeStringAt40068Length42() As String
        Return NameOf(DecodeStringAt40068Length42)
    End Function

    Public Function DecodeStringAt40204Length60() As String
        Return NameOf(DecodeStringAt40204Length60)
    End Function

    Public Function DecodeStringAt40624Length38() As String
        Return NameOf(DecodeStringAt40624Length38)
    End Function

    Public Function DecodeStringAt41692Length76() As String
        Return NameOf(DecodeStringAt41692Length76)
    End Function

    Public Function DecodeStringAt41962Length24() As String
        Return NameOf(DecodeStringAt41962Length24)
    End Function

    Public Function DecodeStringAt4210Length26() As String
        Return NameOf(DecodeStringAt4210Length26)
    End Function

    Public Function DecodeStringAt43100Length44() As String
        Return NameOf(DecodeStringAt43100Length44)
    End Function

    Public Function DecodeStringAt43100Length68() As String
        Return NameOf(DecodeStringAt43100Length68)
    End Function

    Public Function DecodeStringAt43894Length208() As String
        Return NameOf(DecodeStringAt43894Length208)
    End Function

    Public Function DecodeStringAt44416Length44() As String
        Return NameOf(DecodeStringAt44416Length44)
    End Function

    Public Function DecodeStringAt44416Length50() As String
        Return NameOf(DecodeStringAt44416Length50)
    End Function

    Public Function DecodeStringAt44658Length12() As String
        Return NameOf(DecodeStringAt44658Length12)
    End Function

    Public Function DecodeStringAt44778Length30() As String
        Return NameOf(DecodeStringAt44778Length30)
    End Function

    Public Function DecodeStringAt45784Length20() As String
        Return NameOf(DecodeStringAt45784Length20)
    End Function

    Public Function DecodeStringAt45906Length18() As String
        Return NameOf(DecodeStringAt45906Length18)
    End Function

    Public Function DecodeStringAt4610Length24() As String
        Return NameOf(DecodeStringAt4610Length24)
    End Function

    Public Function DecodeStringAt46218Length46() As String
        Return NameOf(DecodeStringAt46218Length46)
    End Function

    Public Function DecodeStringAt46568Length26() As String
        Return NameOf(DecodeStringAt46568Length26)
    End Function

    Public Function DecodeStringAt46594Length36() As String
        Return NameOf(DecodeStringAt46594Length36)
    End Function

    Public Function DecodeStringAt47288Length40() As String
        Return NameOf(DecodeStringAt47288Length40)
    End Function

    Public Function DecodeStringAt47402Length36() As String
        Return NameOf(DecodeStringAt47402Length36)
    End Function

    Public Function DecodeStringAt474Length32() As String
        Return NameOf(DecodeStringAt474Length32)
    End Function

    Public Function DecodeStringAt47764Length56() As String
        Return NameOf(DecodeStringAt47764Length56)
    End Function

    Public Function DecodeStringAt48058Length36() As String
        Return NameOf(DecodeStringAt48058Length36)
    End Function

    Public Function DecodeStringAt48466Length52() As String
        Return NameOf(DecodeStringAt48466Length52)
    End Function

    Public Function DecodeStringAt48518Length180() As String
        Return NameOf(DecodeStringAt48518Length180)
    End Function

    Public Function DecodeStringAt48968Length36() As String
        Return NameOf(DecodeStringAt48968Length36)
    End Function

    Public Function DecodeStringAt49088Length28() As String
        Return NameOf(DecodeStringAt49088Length28)
    End Function

    Public Function DecodeStringAt49228Length20() As String
        Return NameOf(DecodeStringAt49228Length20)
    End Function

    Public Function DecodeStringAt49228Length24() As String
        Return NameOf(DecodeStringAt49228Length24)
    End Function

    Public Function DecodeStringAt49480Length218() As String
        Return NameOf(DecodeStringAt49480Length218)
    End Function

    Public Function DecodeStringAt4982Length8() As String
        Return NameOf(DecodeStringAt4982Length8)
    End Function

    Public Function DecodeStringAt5078Length92() As String
        Return NameOf(DecodeStringAt5078Length92)
    End Function

    Public Function DecodeStringAt51062Length56() As String
        Return NameOf(DecodeStringAt51062Length56)
    End Function

    Public Function DecodeStringAt51186Length114() As String
        Return NameOf(DecodeStringAt51186Length114)
    End Function

    Public Function DecodeStringAt51534Length10() As String
        Return NameOf(DecodeStringAt51534Length10)
    End Function

    Public Function DecodeStringAt5186Length16() As String
        Return NameOf(DecodeStringAt5186Length16)
    End Function

    Public Function DecodeStringAt52176Length116() As String
        Return NameOf(DecodeStringAt52176Length116)
    End Function

    Public Function DecodeStringAt52350Length90() As String
        Return NameOf(DecodeStringAt52350Length90)
    End Function

    Public Function DecodeStringAt5264Length36() As String
        Return NameOf(DecodeStringAt5264Length36)
    End Function

    Public Function DecodeStringAt52730Length44() As String
        Return NameOf(DecodeStringAt52730Length44)
    End Function

    Public Function DecodeStringAt53316Length50() As String
        Return NameOf(DecodeStringAt53316Length50)
    End Function

    Public Function DecodeStringAt53532Length556() As String
        Return NameOf(DecodeStringAt53532Length556)
    End Function

    Public Function DecodeStringAt54270Length70() As String
        Return NameOf(DecodeStringAt54270Length70)
    End Function

    Public Function DecodeStringAt54886Length38() As String
        Return NameOf(DecodeStringAt54886Length38)
    End Function

    Public Function DecodeStringAt55070Length10() As String
        Return NameOf(DecodeStringAt55070Length10)
    End Function

    Public Function DecodeStringAt55570Length20() As String
        Return NameOf(DecodeStringAt55570Length20)
    End Function

    Public Function DecodeStringAt55656Length58() As String
        Return NameOf(DecodeStringAt55656Length58)
    End Function

    Public Function DecodeStringAt55794Length32() As String
        Return NameOf(DecodeStringAt55794Length32)
    End Function

    Public Function DecodeStringAt55852Length66() As String
        Return NameOf(DecodeStringAt55852Length66)
    End Function

    Public Function DecodeStringAt55994Length26() As String
        Return NameOf(DecodeStringAt55994Length26)
    End Function

    Public Function DecodeStringAt56076Length18() As String
        Return NameOf(DecodeStringAt56076Length18)
    End Function

    Public Function DecodeStringAt57626Length68() As String
        Return NameOf(DecodeStringAt57626Length68)
    End Function

    Public Function DecodeStringAt57770Length12() As String
        Return NameOf(DecodeStringAt57770Length12)
    End Function

    Public Function DecodeStringAt58044Length38() As String
        Return NameOf(DecodeStringAt58044Length38)
    End Function

    Public Function DecodeStringAt58820Length22() As String
        Return NameOf(DecodeStringAt58820Length22)
    End Function

    Public Function DecodeStringAt5922Length30() As String
        Return NameOf(DecodeStringAt5922Length30)
    End Function

    Public Function DecodeStringAt59740Length100() As String
        Return NameOf(DecodeStringAt59740Length100)
    End Function

    Public Function DecodeStringAt60034Length30() As String
        Return NameOf(DecodeStringAt60034Length30)
    End Function

    Public Function DecodeStringAt6024Length26() As String
        Return NameOf(DecodeStringAt6024Length26)
    End Function

    Public Function DecodeStringAt6024Length32() As String
        Return NameOf(DecodeStringAt6024Length32)
    End Function

    Public Function DecodeStringAt60252Length14() As String
        Return NameOf(DecodeStringAt60252Length14)
    End Function

    Public Function DecodeStringAt60408Length8() As String
        Return NameOf(DecodeStringAt60408Length8)
    End Function

    Public Function DecodeStringAt6094Length46() As String
        Return NameOf(DecodeStringAt6094Length46)
    End Function

    Public Function DecodeStringAt61146Length14() As String
        Return NameOf(DecodeStringAt61146Length14)
    End Function

    Public Function DecodeStringAt612Length14() As String
        Return NameOf(DecodeStringAt612Length14)
    End Function

    Public Function DecodeStringAt6140Length14() As String
        Return NameOf(DecodeStringAt6140Length14)
    End Function

    Public Function DecodeStringAt61698Length20() As String
        Return NameOf(DecodeStringAt61698Length20)
    End Function

    Public Function DecodeStringAt61892Length34() As String
        Return NameOf(DecodeStringAt61892Length34)
    End Function

    Public Function DecodeStringAt61978Length102() As String
        Return NameOf(DecodeStringAt61978Length102)
    End Function

    Public Function DecodeStringAt62590Length22() As String
        Return NameOf(DecodeStringAt62590Length22)
    End Function

    Public Function DecodeStringAt62766Length42() As String
        Return NameOf(DecodeStringAt62766Length42)
    End Function

    Public Function DecodeStringAt63326Length28() As String
        Return NameOf(DecodeStringAt63326Length28)
    End Function

    Public Function DecodeStringAt64124Length34() As String
        Return NameOf(DecodeStringAt64124Length34)
    End Function

    Public Function DecodeStringAt64578Length56() As String
        Return NameOf(DecodeStringAt64578Length56)
    End Function

    Public Function DecodeStringAt64580Length32() As String
        Return NameOf(DecodeStringAt64580Length32)
    End Function

    Public Function DecodeStringAt64980Length20() As String
        Return NameOf(DecodeStringAt64980Length20)
    End Function

    Public Function DecodeStringAt65282Length140() As String
        Return NameOf(DecodeStringAt65282Length140)
    End Function

    Public Function DecodeStringAt66082Length28() As String
        Return NameOf(DecodeStringAt66082Length28)
    End Function

    Public Function DecodeStringAt66306Length108() As String
        Return NameOf(DecodeStringAt66306Length108)
    End Function

    Public Function DecodeStringAt66630Length86() As String
        Return NameOf(DecodeStringAt66630Length86)
    End Function

    Public Function DecodeStringAt66972Length40() As String
        Return NameOf(DecodeStringAt66972Length40)
    End Function

    Public Function DecodeStringAt67158Length40() As String
        Return NameOf(DecodeStringAt67158Length40)
    End Function

    Public Function DecodeStringAt6728Length12() As String
        Return NameOf(DecodeStringAt6728Length12)
    End Function

    Public Function DecodeStringAt67320Length40() As String
        Return NameOf(DecodeStringAt67320Length40)
    End Function

    Public Function DecodeStringAt674Length16() As String
        Return NameOf(DecodeStringAt674Length16)
    End Function

    Public Function DecodeStringAt6770Length38() As String
        Return NameOf(DecodeStringAt6770Length38)
    End Function

    Public Function DecodeStringAt68580Length12() As String
        Return NameOf(DecodeStringAt68580Length12)
    End Function

    Public Function DecodeStringAt68660Length62() As String
        Return NameOf(DecodeStringAt68660Length62)
    End Function

    Public Function DecodeStringAt68886Length10() As String
        Return NameOf(DecodeStringAt68886Length10)
    End Function

    Public Function DecodeStringAt69072Length76() As String
        Return NameOf(DecodeStringAt69072Length76)
    End Function

    Public Function DecodeStringAt69246Length64() As String
        Return NameOf(DecodeStringAt69246Length64)
    End Function

    Public Function DecodeStringAt70084Length58() As String
        Return NameOf(DecodeStringAt70084Length58)
    End Function

    Public Function DecodeStringAt70420Length26() As String
        Return NameOf(DecodeStringAt70420Length26)
    End Function

    Public Function DecodeStringAt70798Length50() As String
        Return NameOf(DecodeStringAt70798Length50)
    End Function

    Public Function DecodeStringAt71284Length50() As String
        Return NameOf(DecodeStringAt71284Length50)
    End Function

    Public Function DecodeStringAt7162Length26() As String
        Return NameOf(DecodeStringAt7162Length26)
    End Function

    Public Function DecodeStringAt72194Length20() As String
        Return NameOf(DecodeStringAt72194Length20)
    End Function

    Public Function DecodeStringAt72398Length108() As String
        Return NameOf(DecodeStringAt72398Length108)
    End Function

    Public Function DecodeStringAt72506Length16() As String
        Return NameOf(DecodeStringAt72506Length16)
    End Function

    Public Function DecodeStringAt72522Length56() As String
        Return NameOf(DecodeStringAt72522Length56)
    End Function

    Public Function DecodeStringAt72578Length58() As String
        Return NameOf(DecodeStringAt72578Length58)
    End Function

    Public Function DecodeStringAt73088Length38() As String
        Return NameOf(DecodeStringAt73088Length38)
    End Function

    Public Function DecodeStringAt73242Length16() As String
        Return NameOf(DecodeStringAt73242Length16)
    End Function

    Public Function DecodeStringAt73388Length160() As String
        Return NameOf(DecodeStringAt73388Length160)
    End Function

    Public Function DecodeStringAt73860Length24() As String
        Return NameOf(DecodeStringAt73860Length24)
    End Function

    Public Function DecodeStringAt738Length16() As String
        Return NameOf(DecodeStringAt738Length16)
    End Function

    Public Function DecodeStringAt74370Length8() As String
        Return NameOf(DecodeStringAt74370Length8)
    End Function

    Public Function DecodeStringAt7458Length40() As String
        Return NameOf(DecodeStringAt7458Length40)
    End Function

    Public Function DecodeStringAt74606Length92() As String
        Return NameOf(DecodeStringAt74606Length92)
    End Function

    Public Function DecodeStringAt74698Length8() As String
        Return NameOf(DecodeStringAt74698Length8)
    End Function

    Public Function DecodeStringAt74706Length66() As String
        Return NameOf(DecodeStringAt74706Length66)
    End Function

    Public Function DecodeStringAt74810Length108() As String
        Return NameOf(DecodeStringAt74810Length108)
    End Function

    Public Function DecodeStringAt7632Length76() As String
        Return NameOf(DecodeStringAt7632Length76)
    End Function

    Public Function DecodeStringAt76376Length34() As String
        Return NameOf(DecodeStringAt76376Length34)
    End Function

    Public Function DecodeStringAt76410Length94() As String
        Return NameOf(DecodeStringAt76410Length94)
    End Function

    Public Function DecodeStringAt77270Length46() As String
        Return NameOf(DecodeStringAt77270Length46)
    End Function

    Public Function DecodeStringAt77456Length28() As String
        Return NameOf(DecodeStringAt77456Length28)
    End Function

    Public Function DecodeStringAt77456Length34() As String
        Return NameOf(DecodeStringAt77456Length34)
    End Function

    Public Function DecodeStringAt77608Length18() As String
        Return NameOf(DecodeStringAt77608Length18)
    End Function

    Public Function DecodeStringAt77924Length8() As String
        Return NameOf(DecodeStringAt77924Length8)
    End Function

    Public Function DecodeStringAt78728Length14() As String
        Return NameOf(DecodeStringAt78728Length14)
    End Function

    Public Function DecodeStringAt79100Length14() As String
        Return NameOf(DecodeStringAt79100Length14)
    End Function

    Public Function DecodeStringAt79114Length42() As String
        Return NameOf(DecodeStringAt79114Length42)
    End Function

    Public Function DecodeStringAt79202Length116() As String
        Return NameOf(DecodeStringAt79202Length116)
    End Function

    Public Function DecodeStringAt79392Length52() As String
        Return NameOf(DecodeStringAt79392Length52)
    End Function

    Public Function DecodeStringAt8076Length26() As String
        Return NameOf(DecodeStringAt8076Length26)
    End Function

    Public Function DecodeStringAt81238Length36() As String
        Return NameOf(DecodeStringAt81238Length36)
    End Function

    Public Function DecodeStringAt81246Length20() As String
        Return NameOf(DecodeStringAt81246Length20)
    End Function

    Public Function DecodeStringAt81328Length18() As String
        Return NameOf(DecodeStringAt81328Length18)
    End Function

    Public Function DecodeStringAt81616Length18() As String
        Return NameOf(DecodeStringAt81616Length18)
    End Function

    Public Function DecodeStringAt81982Length116() As String
        Return NameOf(DecodeStringAt81982Length116)
    End Function

    Public Function DecodeStringAt82274Length42() As String
        Return NameOf(DecodeStringAt82274Length42)
    End Function

    Public Function DecodeStringAt82548Length24() As String
        Return NameOf(DecodeStringAt82548Length24)
    End Function

    Public Function DecodeStringAt82572Length32() As String
        Return NameOf(DecodeStringAt82572Length32)
    End Function

    Public Function DecodeStringAt82746Length68() As String
        Return NameOf(DecodeStringAt82746Length68)
    End Function

    Public Function DecodeStringAt82918Length6() As String
        Return NameOf(DecodeStringAt82918Length6)
    End Function

    Public Function DecodeStringAt82986Length16() As String
        Return NameOf(DecodeStringAt82986Length16)
    End Function

    Public Function DecodeStringAt834Length40() As String
        Return NameOf(DecodeStringAt834Length40)
    End Function

    Public Function DecodeStringAt83592Length24() As String
        Return NameOf(DecodeStringAt83592Length24)
    End Function

    Public Function DecodeStringAt84180Length32() As String
        Return NameOf(DecodeStringAt84180Length32)
    End Function

    Public Function DecodeStringAt842Length24() As String
        Return NameOf(DecodeStringAt842Length24)
    End Function

    Public Function DecodeStringAt84668Length18() As String
        Return NameOf(DecodeStringAt84668Length18)
    End Function

    Public Function DecodeStringAt85456Length10() As String
        Return NameOf(DecodeStringAt85456Length10)
    End Function

    Public Function DecodeStringAt85856Length38() As String
        Return NameOf(DecodeStringAt85856Length38)
    End Function

    Public Function DecodeStringAt85914Length64() As String
        Return NameOf(DecodeStringAt85914Length64)
    End Function

    Public Function DecodeStringAt86484Length78() As String
        Return NameOf(DecodeStringAt86484Length78)
    End Function

    Public Function DecodeStringAt86738Length46() As String
        Return NameOf(DecodeStringAt86738Length46)
    End Function

    Public Function DecodeStringAt86848Length38() As String
        Return NameOf(DecodeStringAt86848Length38)
    End Function

    Public Function DecodeStringAt86886Length36() As String
        Return NameOf(DecodeStringAt86886Length36)
    End Function

    Public Function DecodeStringAt8714Length24() As String
        Return NameOf(DecodeStringAt8714Length24)
    End Function

    Public Function DecodeStringAt8714Length44() As String
        Return NameOf(DecodeStringAt8714Length44)
    End Function

    Public Function DecodeStringAt87158Length14() As String
        Return NameOf(DecodeStringAt87158Length14)
    End Function

    Public Function DecodeStringAt87186Length24() As String
        Return NameOf(DecodeStringAt87186Length24)
    End Function

    Public Function DecodeStringAt87244Length22() As String
        Return NameOf(DecodeStringAt87244Length22)
    End Function

    Public Function DecodeStringAt87266Length12() As String
        Return NameOf(DecodeStringAt87266Length12)
    End Function

    Public Function DecodeStringAt87396Length38() As String
        Return NameOf(DecodeStringAt87396Length38)
    End Function

    Public Function DecodeStringAt87434Length10() As String
        Return NameOf(DecodeStringAt87434Length10)
    End Function

    Public Function DecodeStringAt88566Length66() As String
        Return NameOf(DecodeStringAt88566Length66)
    End Function

    Public Function DecodeStringAt89204Length38() As String
        Return NameOf(DecodeStringAt89204Length38)
    End Function

    Public Function DecodeStringAt89392Length36() As String
        Return NameOf(DecodeStringAt89392Length36)
    End Function

    Public Function DecodeStringAt89598Length88() As String
        Return NameOf(DecodeStringAt89598Length88)
    End Function

    Public Function DecodeStringAt9288Length18() As String
        Return NameOf(DecodeStringAt9288Length18)
    End Function

    Public Function DecodeStringAt9644Length216() As String
        Return NameOf(DecodeStringAt9644Length216)
    End Function

    Public Function DecodeStringAt9914Length36() As String
        Return NameOf(DecodeStringAt9914Length36)
    End Function

    Public Function DecodeStringAt998Length26() As String
        Return NameOf(DecodeStringAt998Length26)
    End Function

    ''' <summary>
    ''' Leading zeros belong to the identifier, so the result is "DecodeText001", not "DecodeText1".
    ''' Code that builds or parses these strings from integers has to keep the three-digit padding
    ''' to match.
    ''' </summary>
    Public Function DecodeText001() As String
        Return NameOf(DecodeText001)
    End Function

    Public Function DecodeText002() As String
        Return NameOf(DecodeText002)
    End Function

    Public Function DecodeText003() As String
        Return NameOf(DecodeText003)
    End Function

    Public Function DecodeText004() As String
        Return NameOf(DecodeText004)
    End Function

    Public Function DecodeText005() As String
        Return NameOf(DecodeText005)
    End Function

    Public Function DecodeText006() As String
        Return NameOf(DecodeText006)
    End Function

    Public Function DecodeText007() As String
        Return NameOf(DecodeText007)
    End Function

    Public Function DecodeText008() As String
        Return NameOf(DecodeText008)
    End Function

    Public Function DecodeText009() As String
        Return NameOf(DecodeText009)
    End Function

    Public Function DecodeText010() As String
        Return NameOf(DecodeText010)
    End Function

    Public Function DecodeText011() As String
        Return NameOf(DecodeText011)
    End Function

    Public Function DecodeText012() As String
        Return NameOf(DecodeText012)
    End Function

    Public Function DecodeText013() As String
        Return NameOf(DecodeText013)
    End Function

    Public Function DecodeText014() As String
        Return NameOf(DecodeText014)
    End Function

    Public Function DecodeText015() As String
        Return NameOf(DecodeText015)
    End Function

    Public Function DecodeText016() As String
        Return NameOf(DecodeText016)
    End Function

    Public Function DecodeText017() As String
        Return NameOf(DecodeText017)
    End Function

    Public Function DecodeText018() As String
        Return NameOf(DecodeText018)
    End Function

    Public Function DecodeText019() As String
        Return NameOf(DecodeText019)
    End Function

    Public Function DecodeText020() As String
        Return NameOf(DecodeText020)
    End Function

    Public Function DecodeText021() As String
        Return NameOf(DecodeText021)
    End Function

    Public Function DecodeText022() As String
        Return NameOf(DecodeText022)
    End Function

    Public Function DecodeText023() As String
        Return NameOf(DecodeText023)
    End Function

    Public Function DecodeText024() As String
        Return NameOf(DecodeText024)
    End Function

    Public Function DecodeText025() As String
        Return NameOf(DecodeText025)
    End Function

    Public Function DecodeText026() As String
        Return NameOf(DecodeText026)
    End Function

    Public Function DecodeText027() As String
        Return NameOf(DecodeText027)
    End Function

    Public Function DecodeText028() As String
        Return NameOf(DecodeText028)
    End Function

    Public Function DecodeText029() As String
        Return NameOf(DecodeText029)
    End Function

    Public Function DecodeText030() As String
        Return NameOf(DecodeText030)
    End Function

    Public Function DecodeText031() As String
        Return NameOf(DecodeText031)
    End Function

    Public Function DecodeText032() As String
        Return NameOf(DecodeText032)
    End Function

    Public Function DecodeText033() As String
        Return NameOf(DecodeText033)
    End Function

    Public Function DecodeText034() As String
        Return NameOf(DecodeText034)
    End Function

    Public Function DecodeText035() As String
        Return NameOf(DecodeText035)
    End Function

    Public Function DecodeText036() As String
        Return NameOf(DecodeText036)
    End Function

    Public Function DecodeText037() As String
        Return NameOf(DecodeText037)
    End Function

    Public Function DecodeText038() As String
        Return NameOf(DecodeText038)
    End Function

    Public Function DecodeText039() As String
        Return NameOf(DecodeText039)
    End Function

    Public Function DecodeText040() As String
        Return NameOf(DecodeText040)
    End Function

    Public Function DecodeText041() As String
        Return NameOf(DecodeText041)
    End Function

    Public Function DecodeText042() As String
        Return NameOf(DecodeText042)
    End Function

    Public Function DecodeText043() As String
        Return NameOf(DecodeText043)
    End Function

    Public Function DecodeText044() As String
        Return NameOf(DecodeText044)
    End Function

    Public Function DecodeText045() As String
        Return NameOf(DecodeText045)
    End Function

    Public Function DecodeText046() As String
        Return NameOf(DecodeText046)
    End Function

    Public Function DecodeText047() As String
        Return NameOf(DecodeText047)
    End Function

    Public Function DecodeText048() As String
        Return NameOf(DecodeText048)
    End Function

    Public Function DecodeText049() As String
        Return NameOf(DecodeText049)
    End Function

    Public Function DecodeText050() As String
        Return NameOf(DecodeText050)
    End Function

    Public Function DecodeText051() As String
        Return NameOf(DecodeText051)
    End Function

    Public Function DecodeText052() As String
        Return NameOf(DecodeText052)
    End Function

    Public Function DecodeText053() As String
        Return NameOf(DecodeText053)
    End Function

    Public Function DecodeText054() As String
        Return NameOf(DecodeText054)
    End Function

    Public Function DecodeText055() As String
        Return NameOf(DecodeText055)
    End Function

    Public Function DecodeText056() As String
        Return NameOf(DecodeText056)
    End Function

    Public Function DecodeText057() As String
        Return NameOf(DecodeText057)
    End Function

    Public Function DecodeText058() As String
        Return NameOf(DecodeText058)
    End Function

    Public Function DecodeText059() As String
        Return NameOf(DecodeText059)
    End Function

    Public Function DecodeText060() As String
        Return NameOf(DecodeText060)
    End Function

    Public Function DecodeText061() As String
        Return NameOf(DecodeText061)
    End Function

    Public Function DecodeText062() As String
        Return NameOf(DecodeText062)
    End Function

    Public Function DecodeText063() As String
        Return NameOf(DecodeText063)
    End Function

    Public Function DecodeText064() As String
        Return NameOf(DecodeText064)
    End Function

    Public Function DecodeText065() As String
        Return NameOf(DecodeText065)
    End Function

    Public Function DecodeText066() As String
        Return NameOf(DecodeText066)
    End Function

    Public Function DecodeText067() As String
        Return NameOf(DecodeText067)
    End Function

    Public Function DecodeText068() As String
        Return NameOf(DecodeText068)
    End Function

    Public Function DecodeText069() As String
        Return NameOf(DecodeText069)
    End Function

    Public Function DecodeText070() As String
        Return NameOf(DecodeText070)
    End Function

    Public Function DecodeText071() As String
        Return NameOf(DecodeText071)
    End Function

    Public Function DecodeText072() As String
        Return NameOf(DecodeText072)
    End Function

    Public Function DecodeText073() As String
        Return NameOf(DecodeText073)
    End Function

    Public Function DecodeText074() As String
        Return NameOf(DecodeText074)
    End Function

    Public Function DecodeText075() As String
        Return NameOf(DecodeText075)
    End Function

    Public Function DecodeText076() As String
        Return NameOf(DecodeText076)
    End Function

    Public Function DecodeText077() As String
        Return NameOf(DecodeText077)
    End Function

    Public Function DecodeText078() As String
        Return NameOf(DecodeText078)
    End Function

    Public Function DecodeText079() As String
        Return NameOf(DecodeText079)
    End Function

    Public Function DecodeText080() As String
        Return NameOf(DecodeText080)
    End Function

    Public Function DecodeText081() As String
        Return NameOf(DecodeText081)
    End Function

    Public Function DecodeText082() As String
        Return NameOf(DecodeText082)
    End Function

    Public Function DecodeText083() As String
        Return NameOf(DecodeText083)
    End Function

    Public Function DecodeText084() As String
        Return NameOf(DecodeText084)
    End Function

    Public Function DecodeText085() As String
        Return NameOf(DecodeText085)
    End Function

    Public Function DecodeText086() As String
        Return NameOf(DecodeText086)
    End Function

    Public Function DecodeText087() As String
        Return NameOf(DecodeText087)
    End Function

    Public Function DecodeText088() As String
        Return NameOf(DecodeText088)
    End Function

    Public Function DecodeText089() As String
        Return NameOf(DecodeText089)
    End Function

    Public Function DecodeText090() As String
        Return NameOf(DecodeText090)
    End Function

    Public Function DecodeText091() As String
        Return NameOf(DecodeText091)
    End Function

    Public Function DecodeText092() As String
        Return NameOf(DecodeText092)
    End Function

    Public Function DecodeText093() As String
        Return NameOf(DecodeText093)
    End Function

    Public Function DecodeText094() As String
        Return NameOf(DecodeText094)
    End Function

    Public Function DecodeText095() As String
        Return NameOf(DecodeText095)
    End Function

    Public Function DecodeText096() As String
        Return NameOf(DecodeText096)
    End Function

    Public Function DecodeText097() As String
        Return NameOf(DecodeText097)
    End Function

    Public Function DecodeText098() As String
        Return NameOf(DecodeText098)
    End Function

    Public Function DecodeText099() As String
        Return NameOf(DecodeText099)
    End Function

    Public Function DecodeText100() As String
        Return NameOf(DecodeText100)
    End Function

    Public Function DecodeText101() As String
        Return NameOf(DecodeText101)
    End Function

    Public Function DecodeText102() As String
        Return NameOf(DecodeText102)
    End Function

    ''' <summary>
    ''' Source position has no effect on behaviour. This member sits between DecodeText102 and
    ''' DecodeText103 only because the list is ordered character by character, and it still returns
    ''' just its own name, "DecodeText1024Len30".
    ''' </summary>
    Public Function DecodeText1024Len30() As String
        Return NameOf(DecodeText1024Len30)
    End Function

    Public Function DecodeText1026Len28() As String
        Return NameOf(DecodeText1026Len28)
    End Function

    Public Function DecodeText103() As String
        Return NameOf(DecodeText103)
    End Function

    Public Function DecodeText104() As String
        Return NameOf(DecodeText104)
    End Function

    Public Function DecodeText105() As String
        Return NameOf(DecodeText105)
    End Function

    Public Function DecodeText106() As String
        Return NameOf(DecodeText106)
    End Function

    Public Function DecodeText107() As String
        Return NameOf(DecodeText107)
    End Function

    Public Function DecodeText10746Len36() As String
        Return NameOf(DecodeText10746Len36)
    End Function

    Public Function DecodeText108() As String
        Return NameOf(DecodeText108)
    End Function

    Public Function DecodeText109() As String
        Return NameOf(DecodeText109)
    End Function

    Public Function DecodeText110() As String
        Return NameOf(DecodeText110)
    End Function

    Public Function DecodeText111() As String
        Return NameOf(DecodeText111)
    End Function

    Public Function DecodeText112() As String
        Return NameOf(DecodeText112)
    End Function

    Public Function DecodeText113() As String
        Return NameOf(DecodeText113)
    End Function

    Public Function DecodeText114() As String
        Return NameOf(DecodeText114)
    End Function

    Public Function DecodeText115() As String
        Return NameOf(DecodeText115)
    End Function

    Public Function DecodeText116() As String
        Return NameOf(DecodeText116)
    End Function

    Public Function DecodeText117() As String
        Return NameOf(DecodeText117)
    End Function

    Public Function DecodeText118() As String
        Return NameOf(DecodeText118)
    End Function

    Public Function DecodeText119() As String
        Return NameOf(DecodeText119)
    End Function

    Public Function DecodeText120() As String
        Return NameOf(DecodeText120)
    End Function

    Public Function DecodeText121() As String
        Return NameOf(DecodeText121)
    End Function

    Public Function DecodeText122() As String
        Return NameOf(DecodeText122)
    End Function

    Public Function DecodeText123() As String
        Return NameOf(DecodeText123)
    End Function

    Public Function DecodeText12340Len104() As String
        Return NameOf(DecodeText12340Len104)
    End Function

    Public Function DecodeText124() As String
        Return NameOf(DecodeText124)
    End Function

    Public Function DecodeText125() As String
        Return NameOf(DecodeText125)
    End Function

    Public Function DecodeText12542Len28() As String
        Return NameOf(DecodeText12542Len28)
    End Function

    Public Function DecodeText126() As String
        Return NameOf(DecodeText126)
    End Function

    Public Function DecodeText127() As String
        Return NameOf(DecodeText127)
    End Function

    Public Function DecodeText128() As String
        Return NameOf(DecodeText128)
    End Function

    Public Function DecodeText129() As String
        Return NameOf(DecodeText129)
    End Function

    Public Function DecodeText130() As String
        Return NameOf(DecodeText130)
    End Function

    Public Function DecodeText131() As String
        Return NameOf(DecodeText131)
    End Function

    Public Function DecodeText13124Len4() As String
        Return NameOf(DecodeText13124Len4)
    End Function

    Public Function DecodeText132() As String
        Return NameOf(DecodeText132)
    End Function

    Public Function DecodeText133() As String
        Return NameOf(DecodeText133)
    End Function

    Public Function DecodeText134() As String
        Return NameOf(DecodeText134)
    End Function

    Public Function DecodeText135() As String
        Return NameOf(DecodeText135)
    End Function

    Public Function DecodeText136() As String
        Return NameOf(DecodeText136)
    End Function

    Public Function DecodeText137() As String
        Return NameOf(DecodeText137)
    End Function

    Public Function DecodeText138() As String
        Return NameOf(DecodeText138)
    End Function

    Public Function DecodeText139() As String
        Return NameOf(DecodeText139)
    End Function

    Public Function DecodeText140() As String
        Return NameOf(DecodeText140)
    End Function

    Public Function DecodeText141() As String
        Return NameOf(DecodeText141)
    End Function

    Public Function DecodeText142() As String
        Return NameOf(DecodeText142)
    End Function

    Public Function DecodeText143() As String
        Return NameOf(DecodeText143)
    End Function

    Public Function DecodeText144() As String
        Return NameOf(DecodeText144)
    End Function

    Public Function DecodeText145() As String
        Return NameOf(DecodeText145)
    End Function

    Public Function DecodeText146() As String
        Return NameOf(DecodeText146)
    End Function

    Public Function DecodeText14626Len30() As String
        Return NameOf(DecodeText14626Len30)
    End Function

    Public Function DecodeText147() As String
        Return NameOf(DecodeText147)
    End Function

    Public Function DecodeText148() As String
        Return NameOf(DecodeText148)
    End Function

    Public Function DecodeText149() As String
        Return NameOf(DecodeText149)
    End Function

    Public Function DecodeText150() As String
        Return NameOf(DecodeText150)
    End Function

    Public Function DecodeText151() As String
        Return NameOf(DecodeText151)
    End Function

    Public Function DecodeText152() As String
        Return NameOf(DecodeText152)
    End Function

    Public Function DecodeText153() As String
        Return NameOf(DecodeText153)
    End Function

    Public Function DecodeText154() As String
        Return NameOf(DecodeText154)
    End Function

    Public Function DecodeText155() As String
        Return NameOf(DecodeText155)
    End Function

    Public Function DecodeText156() As String
        Return NameOf(DecodeText156)
    End Function

    Public Function DecodeText157() As String
        Return NameOf(DecodeText157)
    End Function

    Public Function DecodeText158() As String
        Return NameOf(DecodeText158)
    End Function

    Public Function DecodeText159() As String
        Return NameOf(DecodeText159)
    End Function

    Public Function DecodeText160() As String
        Return NameOf(DecodeText160)
    End Function

    Public Function DecodeText161() As String
        Return NameOf(DecodeText161)
    End Function

    Public Function DecodeText162() As String
        Return NameOf(DecodeText162)
    End Function

    Public Function DecodeText163() As String
        Return NameOf(DecodeText163)
    End Function

    Public Function DecodeText164() As String
        Return NameOf(DecodeText164)
    End Function

    Public Function DecodeText165() As String
        Return NameOf(DecodeText165)
    End Function

    Public Function DecodeText166() As String
        Return NameOf(DecodeText166)
    End Function

    Public Function DecodeText167() As String
        Return NameOf(DecodeText167)
    End Function

    Public Function DecodeText168() As String
        Return NameOf(DecodeText168)
    End Function

    Public Function DecodeText169() As String
        Return NameOf(DecodeText169)
    End Function

    Public Function DecodeText170() As String
        Return NameOf(DecodeText170)
    End Function

    Public Function DecodeText171() As String
        Return NameOf(DecodeText171)
    End Function

    Public Function DecodeText172() As String
        Return NameOf(DecodeText172)
    End Function

    Public Function DecodeText173() As String
        Return NameOf(DecodeText173)
    End Function

    Public Function DecodeText174() As String
        Return NameOf(DecodeText174)
    End Function

    Public Function DecodeText175() As String
        Return NameOf(DecodeText175)
    End Function

    Public Function DecodeText176() As String
        Return NameOf(DecodeText176)
    End Function

    Public Function DecodeText177() As String
        Return NameOf(DecodeText177)
    End Function

    Public Function DecodeText178() As String
        Return NameOf(DecodeText178)
    End Function

    Public Function DecodeText179() As String
        Return NameOf(DecodeText179)
    End Function

    Public Function DecodeText180() As String
        Return NameOf(DecodeText180)
    End Function

    Public Function DecodeText181() As String
        Return NameOf(DecodeText181)
    End Function

    Public Function DecodeText182() As String
        Return NameOf(DecodeText182)
    End Function

    Public Function DecodeText18278Len6() As String
        Return NameOf(DecodeText18278Len6)
    End Function

    Public Function DecodeText183() As String
        Return NameOf(DecodeText183)
    End Function

    Public Function DecodeText184() As String
        Return NameOf(DecodeText184)
    End Function

    Public Function DecodeText18456Len106() As String
        Return NameOf(DecodeText18456Len106)
    End Function

    Public Function DecodeText185() As String
        Return NameOf(DecodeText185)
    End Function

    Public Function DecodeText186() As String
        Return NameOf(DecodeText186)
    End Function

    Public Function DecodeText187() As String
        Return NameOf(DecodeText187)
    End Function

    Public Function DecodeText188() As String
        Return NameOf(DecodeText188)
    End Function

    Public Function DecodeText189() As String
        Return NameOf(DecodeText189)
    End Function

    Public Function DecodeText190() As String
        Return NameOf(DecodeText190)
    End Function

    Public Function DecodeText191() As String
        Return NameOf(DecodeText191)
    End Function

    Public Function DecodeText192() As String
        Return NameOf(DecodeText192)
    End Function

    Public Function DecodeText193() As String
        Return NameOf(DecodeText193)
    End Function

    Public Function DecodeText194() As String
        Return NameOf(DecodeText194)
    End Function

    Public Function DecodeText195() As String
        Return NameOf(DecodeText195)
    End Function

    Public Function DecodeText196() As String
        Return NameOf(DecodeText196)
    End Function

    Public Function DecodeText197() As String
        Return NameOf(DecodeText197)
    End Function

    Public Function DecodeText198() As String
        Return NameOf(DecodeText198)
    End Function

    Public Function DecodeText199() As String
        Return NameOf(DecodeText199)
    End Function

    Public Function DecodeText200() As String
        Return NameOf(DecodeText200)
    End Function

    Public Function DecodeText201() As String
        Return NameOf(DecodeText201)
    End Function

    Public Function DecodeText202() As String
        Return NameOf(DecodeText202)
    End Function

    Public Function DecodeText203() As String
        Return NameOf(DecodeText203)
    End Function

    Public Function DecodeText204() As String
        Return NameOf(DecodeText204)
    End Function

    Public Function DecodeText205() As String
        Return NameOf(DecodeText205)
    End Function

    Public Function DecodeText206() As String
        Return NameOf(DecodeText206)
    End Function

    Public Function DecodeText207() As String
        Return NameOf(DecodeText207)
    End Function

    Public Function DecodeText20762Len8() As String
        Return NameOf(DecodeText20762Len8)
    End Function

    Public Function DecodeText208() As String
        Return NameOf(DecodeText208)
    End Function

    Public Function DecodeText209() As String
        Return NameOf(DecodeText209)
    End Function

    Public Function DecodeText210() As String
        Return NameOf(DecodeText210)
    End Function

    Public Function DecodeText211() As String
        Return NameOf(DecodeText211)
    End Function

    Public Function DecodeText212() As String
        Return NameOf(DecodeText212)
    End Function

    Public Function DecodeText213() As String
        Return NameOf(DecodeText213)
    End Function

    Public Function DecodeText214() As String
        Return NameOf(DecodeText214)
    End Function

    Public Function DecodeText215() As String
        Return NameOf(DecodeText215)
    End Function

    Public Function DecodeText216() As String
        Return NameOf(DecodeText216)
    End Function

    Public Function DecodeText217() As String
        Return NameOf(DecodeText217)
    End Function

    Public Function DecodeText218() As String
        Return NameOf(DecodeText218)
    End Function

    Public Function DecodeText219() As String
        Return NameOf(DecodeText219)
    End Function

    Public Function DecodeText220() As String
        Return NameOf(DecodeText220)
    End Function

    Public Function DecodeText221() As String
        Return NameOf(DecodeText221)
    End Function

    Public Function DecodeText222() As String
        Return NameOf(DecodeText222)
    End Function

    Public Function DecodeText223() As String
        Return NameOf(DecodeText223)
    End Function

    Public Function DecodeText224() As String
        Return NameOf(DecodeText224)
    End Function

    Public Function DecodeText225() As String
        Return NameOf(DecodeText225)
    End Function

    Public Function DecodeText226() As String
        Return NameOf(DecodeText226)
    End Function

    Public Function DecodeText227() As String
        Return NameOf(DecodeText227)
    End Function

    Public Function DecodeText228() As String
        Return NameOf(DecodeText228)
    End Function

    Public Function DecodeText229() As String
        Return NameOf(DecodeText229)
    End Function

    Public Function DecodeText230() As String
        Return NameOf(DecodeText230)
    End Function

    Public Function DecodeText231() As String
        Return NameOf(DecodeText231)
    End Function

    Public Function DecodeText232() As String
        Return NameOf(DecodeText232)
    End Function

    Public Function DecodeText233() As String
        Return NameOf(DecodeText233)
    End Function

    Public Function DecodeText234() As String
        Return NameOf(DecodeText234)
    End Function

    Public Function DecodeText235() As String
        Return NameOf(DecodeText235)
    End Function

    Public Function DecodeText236() As String
        Return NameOf(DecodeText236)
    End Function

    Public Function DecodeText237() As String
        Return NameOf(DecodeText237)
    End Function

    Public Function DecodeText238() As String
        Return NameOf(DecodeText238)
    End Function

    Public Function DecodeText239() As String
        Return NameOf(DecodeText239)
    End Function

    Public Function DecodeText240() As String
        Return NameOf(DecodeText240)
    End Function

    Public Function DecodeText241() As String
        Return NameOf(DecodeText241)
    End Function

    Public Function DecodeText242() As String
        Return NameOf(DecodeText242)
    End Function

    Public Function DecodeText243() As String
        Return NameOf(DecodeText243)
    End Function

    Public Function DecodeText244() As String
        Return NameOf(DecodeText244)
    End Function

    Public Function DecodeText245() As String
        Return NameOf(DecodeText245)
    End Function

    Public Function DecodeText246() As String
        Return NameOf(DecodeText246)
    End Function

    Public Function DecodeText247() As String
        Return NameOf(DecodeText247)
    End Function

    Public Function DecodeText248() As String
        Return NameOf(DecodeText248)
    End Function

    Public Function DecodeText249() As String
        Return NameOf(DecodeText249)
    End Function

    Public Function DecodeText250() As String
        Return NameOf(DecodeText250)
    End Function

    Public Function DecodeText251() As String
        Return NameOf(DecodeText251)
    End Function

    Public Function DecodeText252() As String
        Return NameOf(DecodeText252)
    End Function

    Public Function DecodeText253() As String
        Return NameOf(DecodeText253)
    End Function

    Public Function DecodeText254() As String
        Return NameOf(DecodeText254)
    End Function

    Public Function DecodeText255() As String
        Return NameOf(DecodeText255)
    End Function

    Public Function DecodeText256() As String
        Return NameOf(DecodeText256)
    End Function

    Public Function DecodeText257() As String
        Return NameOf(DecodeText257)
    End Function

    Public Function DecodeText25710Len104() As String
        Return NameOf(DecodeText25710Len104)
    End Function

    Public Function DecodeText258() As String
        Return NameOf(DecodeText258)
    End Function

    Public Function DecodeText259() As String
        Return NameOf(DecodeText259)
    End Function

    Public Function DecodeText260() As String
        Return NameOf(DecodeText260)
    End Function

    Public Function DecodeText261() As String
        Return NameOf(DecodeText261)
    End Function

    Public Function DecodeText262() As String
        Return NameOf(DecodeText262)
    End Function

    Public Function DecodeText263() As String
        Return NameOf(DecodeText263)
    End Function

    Public Function DecodeText264() As String
        Return NameOf(DecodeText264)
    End Function

    Public Function DecodeText265() As String
        Return NameOf(DecodeText265)
    End Function

    Public Function DecodeText266() As String
        Return NameOf(DecodeText266)
    End Function

    Public Function DecodeText267() As String
        Return NameOf(DecodeText267)
    End Function

    Public Function DecodeText268() As String
        Return NameOf(DecodeText268)
    End Function

    Public Function DecodeText2682Len84() As String
        Return NameOf(DecodeText2682Len84)
    End Function

    Public Function DecodeText269() As String
        Return NameOf(DecodeText269)
    End Function

    Public Function DecodeText270() As String
        Return NameOf(DecodeText270)
    End Function

    Public Function DecodeText271() As String
        Return NameOf(DecodeText271)
    End Function

    Public Function DecodeText272() As String
        Return NameOf(DecodeText272)
    End Function

    Public Function DecodeText273() As String
        Return NameOf(DecodeText273)
    End Function

    Public Function DecodeText274() As String
        Return NameOf(DecodeText274)
    End Function

    Public Function DecodeText275() As String
        Return NameOf(DecodeText275)
    End Function

    Public Function DecodeText276() As String
        Return NameOf(DecodeText276)
    End Function

    Public Function DecodeText27660Len24() As String
        Return NameOf(DecodeText27660Len24)
    End Function

    Public Function DecodeText277() As String
        Return NameOf(DecodeText277)
    End Function

    Public Function DecodeText278() As String
        Return NameOf(DecodeText278)
    End Function

    Public Function DecodeText279() As String
        Return NameOf(DecodeText279)
    End Function

    Public Function DecodeText280() As String
        Return NameOf(DecodeText280)
    End Function

    Public Function DecodeText281() As String
        Return NameOf(DecodeText281)
    End Function

    Public Function DecodeText282() As String
        Return NameOf(DecodeText282)
    End Function

    Public Function DecodeText283() As String
        Return NameOf(DecodeText283)
    End Function

    Public Function DecodeText284() As String
        Return NameOf(DecodeText284)
    End Function

    Public Function DecodeText285() As String
        Return NameOf(DecodeText285)
    End Function

    Public Function DecodeText286() As String
        Return NameOf(DecodeText286)
    End Function

    Public Function DecodeText287() As String
        Return NameOf(DecodeText287)
    End Function

    Public Function DecodeText288() As String
        Return NameOf(DecodeText288)
    End Function

    Public Function DecodeText289() As String
        Return NameOf(DecodeText289)
    End Function

    Public Function DecodeText290() As String
        Return NameOf(DecodeText290)
    End Function

    Public Function DecodeText291() As String
        Return NameOf(DecodeText291)
    End Function

    Public Function DecodeText292() As String
        Return NameOf(DecodeText292)
    End Function

    Public Function DecodeText293() As String
        Return NameOf(DecodeText293)
    End Function

    Public Function DecodeText294() As String
        Return NameOf(DecodeText294)
    End Function

    Public Function DecodeText295() As String
        Return NameOf(DecodeText295)
    End Function

    Public Function DecodeText296() As String
        Return NameOf(DecodeText296)
    End Function

    Public Function DecodeText297() As String
        Return NameOf(DecodeText297)
    End Function

    Public Function DecodeText298() As String
        Return NameOf(DecodeText298)
    End Function

    ''' <summary>
    ''' "DecodeText298" from the member just above is a leading substring of this member's result,
    ''' "DecodeText298Len16". Only an exact match separates the two.
    ''' </summary>
    Public Function DecodeText298Len16() As String
        Return NameOf(DecodeText298Len16)
    End Function

    Public Function DecodeText299() As String
        Return NameOf(DecodeText299)
    End Function

    Public Function DecodeText300() As String
        Return NameOf(DecodeText300)
    End Function

    Public Function DecodeText301() As String
        Return NameOf(DecodeText301)
    End Function

    Public Function DecodeText302() As String
        Return NameOf(DecodeText302)
    End Function

    Public Function DecodeText303() As String
        Return NameOf(DecodeText303)
    End Function

    Public Function DecodeText304() As String
        Return NameOf(DecodeText304)
    End Function

    Public Function DecodeText31094Len70() As String
        Return NameOf(DecodeText31094Len70)
    End Function

    Public Function DecodeText34028Len200() As String
        Return NameOf(DecodeText34028Len200)
    End Function

    Public Function DecodeText38244Len34() As String
        Return NameOf(DecodeText38244Len34)
    End Function

    Public Function DecodeText38788Len28() As String
        Return NameOf(DecodeText38788Len28)
    End Function

    Public Function DecodeText39120Len34() As String
        Return NameOf(DecodeText39120Len34)
    End Function

    Public Function DecodeText39210Len24() As String
        Return NameOf(DecodeText39210Len24)
    End Function

    Public Function DecodeText40596Len28() As String
        Return NameOf(DecodeText40596Len28)
    End Function

    Public Function DecodeText42872Len32() As String
        Return NameOf(DecodeText42872Len32)
    End Function

    Public Function DecodeText43454Len66() As String
        Return NameOf(DecodeText43454Len66)
    End Function

    Public Function DecodeText43454Len86() As String
        Return NameOf(DecodeText43454Len86)
    End Function

    Public Function DecodeText43492Len48() As String
        Return NameOf(DecodeText43492Len48)
    End Function

    Public Function DecodeText47332Len46() As String
        Return NameOf(DecodeText47332Len46)
    End Function

    Public Function DecodeText48398Len54() As String
        Return NameOf(DecodeText48398Len54)
    End Function

    Public Function DecodeText50790Len70() As String
        Return NameOf(DecodeText50790Len70)
    End Function

    Public Function DecodeText50996Len14() As String
        Return NameOf(DecodeText50996Len14)
    End Function

    Public Function DecodeText51754Len38() As String
        Return NameOf(DecodeText51754Len38)
    End Function

    Public Function DecodeText53446Len14() As String
        Return NameOf(DecodeText53446Len14)
    End Function

    Public Function DecodeText54234Len14() As String
        Return NameOf(DecodeText54234Len14)
    End Function

    Public Function DecodeText54732Len14() As String
        Return NameOf(DecodeText54732Len14)
    End Function

    Public Function DecodeText55376Len22() As String
        Return NameOf(DecodeText55376Len22)
    End Function

    Public Function DecodeText55558Len12() As String
        Return NameOf(DecodeText55558Len12)
    End Function

    Public Function DecodeText56612Len40() As String
        Return NameOf(DecodeText56612Len40)
    End Function

    Public Function DecodeText56652Len58() As String
        Return NameOf(DecodeText56652Len58)
    End Function

    Public Function DecodeText5748Len14() As String
        Return NameOf(DecodeText5748Len14)
    End Function

    Public Function DecodeText57782Len36() As String
        Return NameOf(DecodeText57782Len36)
    End Function

    Public Function DecodeText58608Len42() As String
        Return NameOf(DecodeText58608Len42)
    End Function

    Public Function DecodeText5952Len8() As String
        Return NameOf(DecodeText5952Len8)
    End Function

    Public Function DecodeText60192Len36() As String
        Return NameOf(DecodeText60192Len36)
    End Function

    Public Function DecodeText60806Len60() As String
        Return NameOf(DecodeText60806Len60)
    End Function

    Public Function DecodeText63982Len62() As String
        Return NameOf(DecodeText63982Len62)
    End Function

    Public Function DecodeText74122Len24() As String
        Return NameOf(DecodeText74122Len24)
    End Function

    Public Function DecodeText75952Len70() As String
        Return NameOf(DecodeText75952Len70)
    End Function

    Public Function DecodeText75968Len54() As String
        Return NameOf(DecodeText75968Len54)
    End Function

    Public Function DecodeText76566Len18() As String
        Return NameOf(DecodeText76566Len18)
    End Function

    Public Function DecodeText77626Len52() As String
        Return NameOf(DecodeText77626Len52)
    End Function

    Public Function DecodeText78704Len24() As String
        Return NameOf(DecodeText78704Len24)
    End Function

    Public Function DecodeText7888Len30() As String
        Return NameOf(DecodeText7888Len30)
    End Function

    Public Function DecodeText80654Len74() As String
        Return NameOf(DecodeText80654Len74)
    End Function

    Public Function DecodeText80728Len172() As String
        Return NameOf(DecodeText80728Len172)
    End Function

    Public Function DecodeText81216Len22() As String
        Return NameOf(DecodeText81216Len22)
    End Function

    Public Function DecodeText82864Len54() As String
        Return NameOf(DecodeText82864Len54)
    End Function

    Public Function DecodeText83170Len16() As String
        Return NameOf(DecodeText83170Len16)
    End Function

    Public Function DecodeText84260Len12() As String
        Return NameOf(DecodeText84260Len12)
    End Function

    Public Function DecodeText85518Len30() As String
        Return NameOf(DecodeText85518Len30)
    End Function

    Public Function DecodeText85670Len36() As String
        Return NameOf(DecodeText85670Len36)
    End Function

    Public Function DecodeText86078Len38() As String
        Return NameOf(DecodeText86078Len38)
    End Function

    Public Function DecodeText87220Len24() As String
        Return NameOf(DecodeText87220Len24)
    End Function

    Public Function DecodeText87522Len64() As String
        Return NameOf(DecodeText87522Len64)
    End Function

    Public Function DecodeText87844Len40() As String
        Return NameOf(DecodeText87844Len40)
    End Function

    ''' <summary>
    ''' Underscores are ordinary identifier characters, so they pass into the result unchanged: this
    ''' member returns "ReadBlobText_10350_30".
    ''' </summary>
    Public Function ReadBlobText_10350_30() As String
        Return NameOf(ReadBlobText_10350_30)
    End Function

    Public Function ReadBlobText_10466_50() As String
        Return NameOf(ReadBlobText_10466_50)
    End Function

    Public Function ReadBlobText_10996_30() As String
        Return NameOf(ReadBlobText_10996_30)
    End Function

    Public Function ReadBlobText_12782_20() As String
        Return NameOf(ReadBlobText_12782_20)
    End Function

    Public Function ReadBlobText_13302_46() As String
        Return NameOf(ReadBlobText_13302_46)
    End Function

    Public Function ReadBlobText_1352_30() As String
        Return NameOf(ReadBlobText_1352_30)
    End Function

    Public Function ReadBlobText_14238_30() As String
        Return NameOf(ReadBlobText_14238_30)
    End Function

    Public Function ReadBlobText_14882_36() As String
        Return NameOf(ReadBlobText_14882_36)
    End Function

    Public Function ReadBlobText_17160_84() As String
        Return NameOf(ReadBlobText_17160_84)
    End Function

    Public Function ReadBlobText_17928_62() As String
        Return NameOf(ReadBlobText_17928_62)
    End Function

    Public Function ReadBlobText_19152_62() As String
        Return NameOf(ReadBlobText_19152_62)
    End Function

    Public Function ReadBlobText_21118_52() As String
        Return NameOf(ReadBlobText_21118_52)
    End Function

    Public Function ReadBlobText_21186_126() As String
        Return NameOf(ReadBlobText_21186_126)
    End Function

    Public Function ReadBlobText_21930_40() As String
        Return NameOf(ReadBlobText_21930_40)
    End Function

    Public Function ReadBlobText_23328_78() As String
        Return NameOf(ReadBlobText_23328_78)
    End Function

    Public Function ReadBlobText_24220_42() As String
        Return NameOf(ReadBlobText_24220_42)
    End Function

    Public Function ReadBlobText_25868_126() As String
        Return NameOf(ReadBlobText_25868_126)
    End Function

    Public Function ReadBlobText_27168_18() As String
        Return NameOf(ReadBlobText_27168_18)
    End Function

    Public Function ReadBlobText_27594_56() As String
        Return NameOf(ReadBlobText_27594_56)
    End Function

    Public Function ReadBlobText_29340_40() As String
        Return NameOf(ReadBlobText_29340_40)
    End Function

    Public Function ReadBlobText_30358_90() As String
        Return NameOf(ReadBlobText_30358_90)
    End Function

    Public Function ReadBlobText_31208_42() As String
        Return NameOf(ReadBlobText_31208_42)
    End Function

    Public Function ReadBlobText_33384_56() As String
        Return NameOf(ReadBlobText_33384_56)
    End Function

    Public Function ReadBlobText_34686_86() As String
        Return NameOf(ReadBlobText_34686_86)
    End Function

    Public Function ReadBlobText_38746_42() As String
        Return NameOf(ReadBlobText_38746_42)
    End Function

    Public Function ReadBlobText_39424_58() As String
        Return NameOf(ReadBlobText_39424_58)
    End Function

    Public Function ReadBlobText_40908_56() As String
        Return NameOf(ReadBlobText_40908_56)
    End Function

    Public Function ReadBlobText_41322_40() As String
        Return NameOf(ReadBlobText_41322_40)
    End Function

    Public Function ReadBlobText_43580_62() As String
        Return NameOf(ReadBlobText_43580_62)
    End Function

    Public Function ReadBlobText_47578_34() As String
        Return NameOf(ReadBlobText_47578_34)
    End Function

    Public Function ReadBlobText_5244_14() As String
        Return NameOf(ReadBlobText_5244_14)
    End Function

    Public Function ReadBlobText_59356_130() As String
        Return NameOf(ReadBlobText_59356_130)
    End Function

    Public Function ReadBlobText_6198_22() As String
        Return NameOf(ReadBlobText_6198_22)
    End Function

    Public Function ReadBlobText_7300_54() As String
        Return NameOf(ReadBlobText_7300_54)
    End Function

    Public Function ReadBlobText_74378_34() As String
        Return NameOf(ReadBlobText_74378_34)
    End Function

    Public Function ReadBlobText_79672_234() As String
        Return NameOf(ReadBlobText_79672_234)
    End Function

    Public Function ReadBlobText_80528_54() As String
        Return NameOf(ReadBlobText_80528_54)
    End Function

    Public Function ReadBlobText_82422_52() As String
        Return NameOf(ReadBlobText_82422_52)
    End Function

    Public Function ReadBlobText_84644_24() As String
        Return NameOf(ReadBlobText_84644_24)
    End Function

    Public Function ReadBlobText_85006_118() As String
        Return NameOf(ReadBlobText_85006_118)
    End Function

    Public Function ReadBlobText_9950_22() As String
        Return NameOf(ReadBlobText_9950_22)
    End Function

    ''' <summary>
    ''' The ReadTextAt family works the same way. This member returns "ReadTextAt0Len2", and its
    ''' sibling ReadTextAt10Len2 returns "ReadTextAt10Len2", two different strings.
    ''' </summary>
    Public Function ReadTextAt0Len2() As String
        Return NameOf(ReadTextAt0Len2)
    End Function

    Public Function ReadTextAt10140Len36() As String
        Return NameOf(ReadTextAt10140Len36)
    End Function

    Public Function ReadTextAt10366Len12() As String
        Return NameOf(ReadTextAt10366Len12)
    End Function

    Public Function ReadTextAt10458Len8() As String
        Return NameOf(ReadTextAt10458Len8)
    End Function

    Public Function ReadTextAt10718Len28() As String
        Return NameOf(ReadTextAt10718Len28)
    End Function

    Public Function ReadTextAt10Len2() As String
        Return NameOf(ReadTextAt10Len2)
    End Function

    Public Function ReadTextAt10Len8() As String
        Return NameOf(ReadTextAt10Len8)
    End Function

    Public Function ReadTextAt11120Len22() As String
        Return NameOf(ReadTextAt11120Len22)
    End Function

    Public Function ReadTextAt11524Len14() As String
        Return NameOf(ReadTextAt11524Len14)
    End Function

    Public Function ReadTextAt11634Len8() As String
        Return NameOf(ReadTextAt11634Len8)
    End Function

    Public Function ReadTextAt118Len2() As String
        Return NameOf(ReadTextAt118Len2)
    End Function

    Public Function ReadTextAt11910Len20() As String
        Return NameOf(ReadTextAt11910Len20)
    End Function

    Public Function ReadTextAt12058Len40() As String
        Return NameOf(ReadTextAt12058Len40)
    End Function

    Public Function ReadTextAt1210Len8() As String
        Return NameOf(ReadTextAt1210Len8)
    End Function

    Public Function ReadTextAt122Len18() As String
        Return NameOf(ReadTextAt122Len18)
    End Function

    Public Function ReadTextAt122Len2() As String
        Return NameOf(ReadTextAt122Len2)
    End Function

    Public Function ReadTextAt12468Len12() As String
        Return NameOf(ReadTextAt12468Len12)
    End Function

    Public Function ReadTextAt12522Len2() As String
        Return NameOf(ReadTextAt12522Len2)
    End Function

    Public Function ReadTextAt12570Len38() As String
        Return NameOf(ReadTextAt12570Len38)
    End Function

    Public Function ReadTextAt12652Len12() As String
        Return NameOf(ReadTextAt12652Len12)
    End Function

    Public Function ReadTextAt1272Len18() As String
        Return NameOf(ReadTextAt1272Len18)
    End Function

    Public Function ReadTextAt12802Len12() As String
        Return NameOf(ReadTextAt12802Len12)
    End Function

    Public Function ReadTextAt1352Len22() As String
        Return NameOf(ReadTextAt1352Len22)
    End Function

    Public Function ReadTextAt13602Len26() As String
        Return NameOf(ReadTextAt13602Len26)
    End Function

    Public Function ReadTextAt13716Len12() As String
        Return NameOf(ReadTextAt13716Len12)
    End Function

    Public Function ReadTextAt1378Len2() As String
        Return NameOf(ReadTextAt1378Len2)
    End Function

    Public Function ReadTextAt13946Len2() As String
        Return NameOf(ReadTextAt13946Len2)
    End Function

    Public Function ReadTextAt13990Len10() As String
        Return NameOf(ReadTextAt13990Len10)
    End Function

    Public Function ReadTextAt14154Len26() As String
        Return NameOf(ReadTextAt14154Len26)
    End Function

    Public Function ReadTextAt14180Len30() As String
        Return NameOf(ReadTextAt14180Len30)
    End Function

    Public Function ReadTextAt14360Len8() As String
        Return NameOf(ReadTextAt14360Len8)
    End Function

    Public Function ReadTextAt1436Len2() As String
        Return NameOf(ReadTextAt1436Len2)
    End Function

    Public Function ReadTextAt14398Len20() As String
        Return NameOf(ReadTextAt14398Len20)
    End Function

    Public Function ReadTextAt14516Len4() As String
        Return NameOf(ReadTextAt14516Len4)
    End Function

    Public Function ReadTextAt14608Len18() As String
        Return NameOf(ReadTextAt14608Len18)
    End Function

    Public Function ReadTextAt146Len10() As String
        Return NameOf(ReadTextAt146Len10)
    End Function

    Public Function ReadTextAt14864Len8() As String
        Return NameOf(ReadTextAt14864Len8)
    End Function

    Public Function ReadTextAt1492Len16() As String
        Return NameOf(ReadTextAt1492Len16)
    End Function

    Public Function ReadTextAt15078Len12() As String
        Return NameOf(ReadTextAt15078Len12)
    End Function

    Public Function ReadTextAt15078Len44() As String
        Return NameOf(ReadTextAt15078Len44)
    End Function

    Public Function ReadTextAt15122Len16() As String
        Return NameOf(ReadTextAt15122Len16)
    End Function

    Public Function ReadTextAt1512Len2() As String
        Return NameOf(ReadTextAt1512Len2)
    End Function

    Public Function ReadTextAt1530Len106() As String
        Return NameOf(ReadTextAt1530Len106)
    End Function

    Public Function ReadTextAt15314Len54() As String
        Return NameOf(ReadTextAt15314Len54)
    End Function

    Public Function ReadTextAt15368Len42() As String
        Return NameOf(ReadTextAt15368Len42)
    End Function

    Public Function ReadTextAt15610Len28() As String
        Return NameOf(ReadTextAt15610Len28)
    End Function

    Public Function ReadTextAt156Len2() As String
        Return NameOf(ReadTextAt156Len2)
    End Function

    Public Function ReadTextAt1574Len14() As String
        Return NameOf(ReadTextAt1574Len14)
    End Function

    Public Function ReadTextAt15954Len12() As String
        Return NameOf(ReadTextAt15954Len12)
    End Function

    Public Function ReadTextAt16138Len16() As String
        Return NameOf(ReadTextAt16138Len16)
    End Function

    Public Function ReadTextAt16280Len34() As String
        Return NameOf(ReadTextAt16280Len34)
    End Function

    Public Function ReadTextAt16302Len12() As String
        Return NameOf(ReadTextAt16302Len12)
    End Function

    Public Function ReadTextAt16314Len18() As String
        Return NameOf(ReadTextAt16314Len18)
    End Function

    Public Function ReadTextAt1636Len4() As String
        Return NameOf(ReadTextAt1636Len4)
    End Function

    Public Function ReadTextAt16430Len42() As String
        Return NameOf(ReadTextAt16430Len42)
    End Function

    Public Function ReadTextAt16724Len12() As String
        Return NameOf(ReadTextAt16724Len12)
    End Function

    Public Function ReadTextAt1682Len20() As String
        Return NameOf(ReadTextAt1682Len20)
    End Function

    Public Function ReadTextAt1682Len24() As String
        Return NameOf(ReadTextAt1682Len24)
    End Function

    Public Function ReadTextAt16944Len64() As String
        Return NameOf(ReadTextAt16944Len64)
    End Function

    Public Function ReadTextAt16966Len10() As String
        Return NameOf(ReadTextAt16966Len10)
    End Function

    Public Function ReadTextAt17122Len18() As String
        Return NameOf(ReadTextAt17122Len18)
    End Function

    Public Function ReadTextAt1752Len2() As String
        Return NameOf(ReadTextAt1752Len2)
    End Function

    Public Function ReadTextAt17712Len12() As String
        Return NameOf(ReadTextAt17712Len12)
    End Function

    Public Function ReadTextAt17756Len20() As String
        Return NameOf(ReadTextAt17756Len20)
    End Function

    Public Function ReadTextAt17776Len12() As String
        Return NameOf(ReadTextAt17776Len12)
    End Function

    Public Function ReadTextAt17788Len8() As String
        Return NameOf(ReadTextAt17788Len8)
    End Function

    Public Function ReadTextAt17928Len48() As String
        Return NameOf(ReadTextAt17928Len48)
    End Function

    Public Function ReadTextAt18114Len14() As String
        Return NameOf(ReadTextAt18114Len14)
    End Function

    Public Function ReadTextAt18128Len48() As String
        Return NameOf(ReadTextAt18128Len48)
    End Function

    Public Function ReadTextAt18184Len20() As String
        Return NameOf(ReadTextAt18184Len20)
    End Function

    Public Function ReadTextAt18210Len16() As String
        Return NameOf(ReadTextAt18210Len16)
    End Function

    Public Function ReadTextAt18284Len8() As String
        Return NameOf(ReadTextAt18284Len8)
    End Function

    Public Function ReadTextAt18292Len10() As String
        Return NameOf(ReadTextAt18292Len10)
    End Function

    Public Function ReadTextAt18294Len4() As String
        Return NameOf(ReadTextAt18294Len4)
    End Function

    Public Function ReadTextAt18362Len10() As String
        Return NameOf(ReadTextAt18362Len10)
    End Function

    Public Function ReadTextAt18562Len10() As String
        Return NameOf(ReadTextAt18562Len10)
    End Function

    Public Function ReadTextAt1860Len34() As String
        Return NameOf(ReadTextAt1860Len34)
    End Function

    Public Function ReadTextAt18750Len30() As String
        Return NameOf(ReadTextAt18750Len30)
    End Function

    Public Function ReadTextAt18750Len40() As String
        Return NameOf(ReadTextAt18750Len40)
    End Function

    Public Function ReadTextAt18Len12() As String
        Return NameOf(ReadTextAt18Len12)
    End Function

    Public Function ReadTextAt18Len2() As String
        Return NameOf(ReadTextAt18Len2)
    End Function

    Public Function ReadTextAt19026Len24() As String
        Return NameOf(ReadTextAt19026Len24)
    End Function

    Public Function ReadTextAt19266Len20() As String
        Return NameOf(ReadTextAt19266Len20)
    End Function

    Public Function ReadTextAt19266Len24() As String
        Return NameOf(ReadTextAt19266Len24)
    End Function

    Public Function ReadTextAt19312Len10() As String
        Return NameOf(ReadTextAt19312Len10)
    End Function

    Public Function ReadTextAt19328Len10() As String
        Return NameOf(ReadTextAt19328Len10)
    End Function

    Public Function ReadTextAt19424Len30() As String
        Return NameOf(ReadTextAt19424Len30)
    End Function

    Public Function ReadTextAt19928Len66() As String
        Return NameOf(ReadTextAt19928Len66)
    End Function

    Public Function ReadTextAt2000Len2() As String
        Return NameOf(ReadTextAt2000Len2)
    End Function

    Public Function ReadTextAt2000Len4() As String
        Return NameOf(ReadTextAt2000Len4)
    End Function

    Public Function ReadTextAt20064Len26() As String
        Return NameOf(ReadTextAt20064Len26)
    End Function

    Public Function ReadTextAt20152Len82() As String
        Return NameOf(ReadTextAt20152Len82)
    End Function

    Public Function ReadTextAt2018Len4() As String
        Return NameOf(ReadTextAt2018Len4)
    End Function

    Public Function ReadTextAt20252Len16() As String
        Return NameOf(ReadTextAt20252Len16)
    End Function

    Public Function ReadTextAt20252Len48() As String
        Return NameOf(ReadTextAt20252Len48)
    End Function

    Public Function ReadTextAt202Len6() As String
        Return NameOf(ReadTextAt202Len6)
    End Function

    Public Function ReadTextAt2034Len2() As String
        Return NameOf(ReadTextAt2034Len2)
    End Function

    Public Function ReadTextAt2040Len12() As String
        Return NameOf(ReadTextAt2040Len12)
    End Function

    Public Function ReadTextAt20410Len40() As String
        Return NameOf(ReadTextAt20410Len40)
    End Function

    Public Function ReadTextAt20476Len12() As String
        Return NameOf(ReadTextAt20476Len12)
    End Function

    Public Function ReadTextAt20488Len22() As String
        Return NameOf(ReadTextAt20488Len22)
    End Function

    Public Function ReadTextAt20548Len32() As String
        Return NameOf(ReadTextAt20548Len32)
    End Function

    Public Function ReadTextAt20548Len64() As String
        Return NameOf(ReadTextAt20548Len64)
    End Function

    Public Function ReadTextAt20984Len14() As String
        Return NameOf(ReadTextAt20984Len14)
    End Function

    Public Function ReadTextAt20998Len10() As String
        Return NameOf(ReadTextAt20998Len10)
    End Function

    Public Function ReadTextAt20998Len12() As String
        Return NameOf(ReadTextAt20998Len12)
    End Function

    Public Function ReadTextAt21012Len16() As String
        Return NameOf(ReadTextAt21012Len16)
    End Function

    Public Function ReadTextAt21796Len44() As String
        Return NameOf(ReadTextAt21796Len44)
    End Function

    Public Function ReadTextAt21840Len20() As String
        Return NameOf(ReadTextAt21840Len20)
    End Function

    Public Function ReadTextAt21970Len50() As String
        Return NameOf(ReadTextAt21970Len50)
    End Function

    Public Function ReadTextAt22214Len10() As String
        Return NameOf(ReadTextAt22214Len10)
    End Function

    Public Function ReadTextAt22224Len28() As String
        Return NameOf(ReadTextAt22224Len28)
    End Function

    Public Function ReadTextAt22224Len30() As String
        Return NameOf(ReadTextAt22224Len30)
    End Function

    Public Function ReadTextAt2272Len12() As String
        Return NameOf(ReadTextAt2272Len12)
    End Function

    Public Function ReadTextAt22916Len16() As String
        Return NameOf(ReadTextAt22916Len16)
    End Function

    Public Function ReadTextAt22932Len70() As String
        Return NameOf(ReadTextAt22932Len70)
    End Function

    Public Function ReadTextAt23002Len26() As String
        Return NameOf(ReadTextAt23002Len26)
    End Function

    Public Function ReadTextAt230Len4() As String
        Return NameOf(ReadTextAt230Len4)
    End Function

    Public Function ReadTextAt230Len6() As String
        Return NameOf(ReadTextAt230Len6)
    End Function

    Public Function ReadTextAt232Len2() As String
        Return NameOf(ReadTextAt232Len2)
    End Function

    Public Function ReadTextAt23318Len10() As String
        Return NameOf(ReadTextAt23318Len10)
    End Function

    Public Function ReadTextAt23318Len6() As String
        Return NameOf(ReadTextAt23318Len6)
    End Function

    Public Function ReadTextAt23406Len2() As String
        Return NameOf(ReadTextAt23406Len2)
    End Function

    Public Function ReadTextAt23440Len18() As String
        Return NameOf(ReadTextAt23440Len18)
    End Function

    Public Function ReadTextAt23570Len22() As String
        Return NameOf(ReadTextAt23570Len22)
    End Function

    Public Function ReadTextAt23592Len2() As String
        Return NameOf(ReadTextAt23592Len2)
    End Function

    Public Function ReadTextAt23608Len2() As String
        Return NameOf(ReadTextAt23608Len2)
    End Function

    Public Function ReadTextAt23628Len68() As String
        Return NameOf(ReadTextAt23628Len68)
    End Function

    Public Function ReadTextAt23826Len8() As String
        Return NameOf(ReadTextAt23826Len8)
    End Function

    Public Function ReadTextAt24146Len26() As String
        Return NameOf(ReadTextAt24146Len26)
    End Function

    Public Function ReadTextAt24172Len18() As String
        Return NameOf(ReadTextAt24172Len18)
    End Function

    Public Function ReadTextAt24674Len12() As String
        Return NameOf(ReadTextAt24674Len12)
    End Function

    Public Function ReadTextAt24686Len18() As String
        Return NameOf(ReadTextAt24686Len18)
    End Function

    Public Function ReadTextAt24704Len28() As String
        Return NameOf(ReadTextAt24704Len28)
    End Function

    Public Function ReadTextAt24732Len28() As String
        Return NameOf(ReadTextAt24732Len28)
    End Function

    Public Function ReadTextAt2474Len12() As String
        Return NameOf(ReadTextAt2474Len12)
    End Function

    Public Function ReadTextAt24760Len26() As String
        Return NameOf(ReadTextAt24760Len26)
    End Function

    Public Function ReadTextAt25070Len80() As String
        Return NameOf(ReadTextAt25070Len80)
    End Function

    Public Function ReadTextAt25150Len52() As String
        Return NameOf(ReadTextAt25150Len52)
    End Function

    Public Function ReadTextAt25218Len16() As String
        Return NameOf(ReadTextAt25218Len16)
    End Function

    Public Function ReadTextAt25234Len52() As String
        Return NameOf(ReadTextAt25234Len52)
    End Function

    Public Function ReadTextAt25286Len14() As String
        Return NameOf(ReadTextAt25286Len14)
    End Function

    Public Function ReadTextAt25292Len8() As String
        Return NameOf(ReadTextAt25292Len8)
    End Function

    Public Function ReadTextAt25432Len14() As String
        Return NameOf(ReadTextAt25432Len14)
    End Function

    Public Function ReadTextAt25470Len92() As String
        Return NameOf(ReadTextAt25470Len92)
    End Function

    Public Function ReadTextAt25562Len50() As String
        Return NameOf(ReadTextAt25562Len50)
    End Function

    Public Function ReadTextAt25612Len42() As String
        Return NameOf(ReadTextAt25612Len42)
    End Function

    Public Function ReadTextAt256Len22() As String
        Return NameOf(ReadTextAt256Len22)
    End Function

    Public Function ReadTextAt25814Len18() As String
        Return NameOf(ReadTextAt25814Len18)
    End Function

    Public Function ReadTextAt25832Len36() As String
        Return NameOf(ReadTextAt25832Len36)
    End Function

    Public Function ReadTextAt26014Len16() As String
        Return NameOf(ReadTextAt26014Len16)
    End Function

    Public Function ReadTextAt26192Len46() As String
        Return NameOf(ReadTextAt26192Len46)
    End Function

    Public Function ReadTextAt26270Len22() As String
        Return NameOf(ReadTextAt26270Len22)
    End Function

    Public Function ReadTextAt26276Len16() As String
        Return NameOf(ReadTextAt26276Len16)
    End Function

    Public Function ReadTextAt26296Len28() As String
        Return NameOf(ReadTextAt26296Len28)
    End Function

    Public Function ReadTextAt2632Len18() As String
        Return NameOf(ReadTextAt2632Len18)
    End Function

    Public Function ReadTextAt2650Len10() As String
        Return NameOf(ReadTextAt2650Len10)
    End Function

    Public Function ReadTextAt2650Len8() As String
        Return NameOf(ReadTextAt2650Len8)
    End Function

    Public Function ReadTextAt26528Len20() As String
        Return NameOf(ReadTextAt26528Len20)
    End Function

    Public Function ReadTextAt26684Len8() As String
        Return NameOf(ReadTextAt26684Len8)
    End Function

    Public Function ReadTextAt26734Len48() As String
        Return NameOf(ReadTextAt26734Len48)
    End Function

    Public Function ReadTextAt26990Len22() As String
        Return NameOf(ReadTextAt26990Len22)
    End Function

    Public Function ReadTextAt27176Len8() As String
        Return NameOf(ReadTextAt27176Len8)
    End Function

    Public Function ReadTextAt27186Len24() As String
        Return NameOf(ReadTextAt27186Len24)
    End Function

    Public Function ReadTextAt27254Len94() As String
        Return NameOf(ReadTextAt27254Len94)
    End Function

    Public Function ReadTextAt27348Len98() As String
        Return NameOf(ReadTextAt27348Len98)
    End Function

    Public Function ReadTextAt27350Len18() As String
        Return NameOf(ReadTextAt27350Len18)
    End Function

    Public Function ReadTextAt27508Len18() As String
        Return NameOf(ReadTextAt27508Len18)
    End Function

    Public Function ReadTextAt27540Len54() As String
        Return NameOf(ReadTextAt27540Len54)
    End Function

    Public Function ReadTextAt27996Len22() As String
        Return NameOf(ReadTextAt27996Len22)
    End Function

    Public Function ReadTextAt28300Len38() As String
        Return NameOf(ReadTextAt28300Len38)
    End Function

    Public Function ReadTextAt28428Len26() As String
        Return NameOf(ReadTextAt28428Len26)
    End Function

    Public Function ReadTextAt28526Len56() As String
        Return NameOf(ReadTextAt28526Len56)
    End Function

    Public Function ReadTextAt28714Len50() As String
        Return NameOf(ReadTextAt28714Len50)
    End Function

    Public Function ReadTextAt28866Len10() As String
        Return NameOf(ReadTextAt28866Len10)
    End Function

    Public Function ReadTextAt28876Len34() As String
        Return NameOf(ReadTextAt28876Len34)
    End Function

    Public Function ReadTextAt288Len4() As String
        Return NameOf(ReadTextAt288Len4)
    End Function

    Public Function ReadTextAt28920Len54() As String
        Return NameOf(ReadTextAt28920Len54)
    End Function

    Public Function ReadTextAt29056Len24() As String
        Return NameOf(ReadTextAt29056Len24)
    End Function

    Public Function ReadTextAt29138Len20() As String
        Return NameOf(ReadTextAt29138Len20)
    End Function

    Public Function ReadTextAt29450Len26() As String
        Return NameOf(ReadTextAt29450Len26)
    End Function

    Public Function ReadTextAt29476Len34() As String
        Return NameOf(ReadTextAt29476Len34)
    End Function

    Public Function ReadTextAt29546Len26() As String
        Return NameOf(ReadTextAt29546Len26)
    End Function

    Public Function ReadTextAt29618Len94() As String
        Return NameOf(ReadTextAt29618Len94)
    End Function

    Public Function ReadTextAt29910Len40() As String
        Return NameOf(ReadTextAt29910Len40)
    End Function

    Public Function ReadTextAt3014Len4() As String
        Return NameOf(ReadTextAt3014Len4)
    End Function

    Public Function ReadTextAt30186Len34() As String
        Return NameOf(ReadTextAt30186Len34)
    End Function

    Public Function ReadTextAt3018Len18() As String
        Return NameOf(ReadTextAt3018Len18)
    End Function

    Public Function ReadTextAt30342Len16() As String
        Return NameOf(ReadTextAt30342Len16)
    End Function

    Public Function ReadTextAt30508Len18() As String
        Return NameOf(ReadTextAt30508Len18)
    End Function

    Public Function ReadTextAt30532Len16() As String
        Return NameOf(ReadTextAt30532Len16)
    End Function

    Public Function ReadTextAt30590Len14() As String
        Return NameOf(ReadTextAt30590Len14)
    End Function

    Public Function ReadTextAt30646Len40() As String
        Return NameOf(ReadTextAt30646Len40)
    End Function

    Public Function ReadTextAt30784Len54() As String
        Return NameOf(ReadTextAt30784Len54)
    End Function

    Public Function ReadTextAt30838Len26() As String
        Return NameOf(ReadTextAt30838Len26)
    End Function

    Public Function ReadTextAt3088Len12() As String
        Return NameOf(ReadTextAt3088Len12)
    End Function

    Public Function ReadTextAt31164Len32() As String
        Return NameOf(ReadTextAt31164Len32)
    End Function

    Public Function ReadTextAt31196Len12() As String
        Return NameOf(ReadTextAt31196Len12)
    End Function

    Public Function ReadTextAt3140Len2() As String
        Return NameOf(ReadTextAt3140Len2)
    End Function

    Public Function ReadTextAt31438Len12() As String
        Return NameOf(ReadTextAt31438Len12)
    End Function

    Public Function ReadTextAt31450Len30() As String
        Return NameOf(ReadTextAt31450Len30)
    End Function

    Public Function ReadTextAt31510Len16() As String
        Return NameOf(ReadTextAt31510Len16)
    End Function

    Public Function ReadTextAt32252Len36() As String
        Return NameOf(ReadTextAt32252Len36)
    End Function

    Public Function ReadTextAt32520Len36() As String
        Return NameOf(ReadTextAt32520Len36)
    End Function

    Public Function ReadTextAt32724Len36() As String
        Return NameOf(ReadTextAt32724Len36)
    End Function

    Public Function ReadTextAt32770Len10() As String
        Return NameOf(ReadTextAt32770Len10)
    End Function

    Public Function ReadTextAt32972Len96() As String
        Return NameOf(ReadTextAt32972Len96)
    End Function

    Public Function ReadTextAt33068Len48() As String
        Return NameOf(ReadTextAt33068Len48)
    End Function

    Public Function ReadTextAt33076Len36() As String
        Return NameOf(ReadTextAt33076Len36)
    End Function

    Public Function ReadTextAt33116Len14() As String
        Return NameOf(ReadTextAt33116Len14)
    End Function

    Public Function ReadTextAt33116Len30() As String
        Return NameOf(ReadTextAt33116Len30)
    End Function

    Public Function ReadTextAt3320Len2() As String
        Return NameOf(ReadTextAt3320Len2)
    End Function

    Public Function ReadTextAt33476Len18() As String
        Return NameOf(ReadTextAt33476Len18)
    End Function

    Public Function ReadTextAt3350Len12() As String
        Return NameOf(ReadTextAt3350Len12)
    End Function

    Public Function ReadTextAt33678Len36() As String
        Return NameOf(ReadTextAt33678Len36)
    End Function

    Public Function ReadTextAt34342Len30() As String
        Return NameOf(ReadTextAt34342Len30)
    End Function

    Public Function ReadTextAt34592Len60() As String
        Return NameOf(ReadTextAt34592Len60)
    End Function

    Public Function ReadTextAt34884Len76() As String
        Return NameOf(ReadTextAt34884Len76)
    End Function

    Public Function ReadTextAt34960Len98() As String
        Return NameOf(ReadTextAt34960Len98)
    End Function

    Public Function ReadTextAt34Len2() As String
        Return NameOf(ReadTextAt34Len2)
    End Function

    Public Function ReadTextAt35020Len34() As String
        Return NameOf(ReadTextAt35020Len34)
    End Function

    Public Function ReadTextAt35110Len20() As String
        Return NameOf(ReadTextAt35110Len20)
    End Function

    Public Function ReadTextAt35130Len14() As String
        Return NameOf(ReadTextAt35130Len14)
    End Function

    Public Function ReadTextAt35216Len24() As String
        Return NameOf(ReadTextAt35216Len24)
    End Function

    Public Function ReadTextAt35308Len44() As String
        Return NameOf(ReadTextAt35308Len44)
    End Function

    Public Function ReadTextAt35406Len16() As String
        Return NameOf(ReadTextAt35406Len16)
    End Function

    Public Function ReadTextAt35488Len12() As String
        Return NameOf(ReadTextAt35488Len12)
    End Function

    Public Function ReadTextAt35566Len4() As String
        Return NameOf(ReadTextAt35566Len4)
    End Function

    Public Function ReadTextAt35640Len42() As String
        Return NameOf(ReadTextAt35640Len42)
    End Function

    Public Function ReadTextAt35976Len50() As String
        Return NameOf(ReadTextAt35976Len50)
    End Function

    Public Function ReadTextAt36394Len14() As String
        Return NameOf(ReadTextAt36394Len14)
    End Function

    Public Function ReadTextAt36396Len12() As String
        Return NameOf(ReadTextAt36396Len12)
    End Function

    Public Function ReadTextAt36766Len58() As String
        Return NameOf(ReadTextAt36766Len58)
    End Function

    Public Function ReadTextAt37140Len62() As String
        Return NameOf(ReadTextAt37140Len62)
    End Function

    Public Function ReadTextAt37900Len32() As String
        Return NameOf(ReadTextAt37900Len32)
    End Function

    Public Function ReadTextAt39800Len100() As String
        Return NameOf(ReadTextAt39800Len100)
    End Function

    Public Function ReadTextAt39964Len50() As String
        Return NameOf(ReadTextAt39964Len50)
    End Function

    Public Function ReadTextAt4008Len202() As String
        Return NameOf(ReadTextAt4008Len202)
    End Function

    Public Function ReadTextAt40110Len12() As String
        Return NameOf(ReadTextAt40110Len12)
    End Function

    Public Function ReadTextAt40464Len32() As String
        Return NameOf(ReadTextAt40464Len32)
    End Function

    Public Function ReadTextAt40496Len20() As String
        Return NameOf(ReadTextAt40496Len20)
    End Function

    Public Function ReadTextAt40516Len26() As String
        Return NameOf(ReadTextAt40516Len26)
    End Function

    Public Function ReadTextAt40634Len28() As String
        Return NameOf(ReadTextAt40634Len28)
    End Function

    Public Function ReadTextAt40662Len8() As String
        Return NameOf(ReadTextAt40662Len8)
    End Function

    Public Function ReadTextAt406Len10() As String
        Return NameOf(ReadTextAt406Len10)
    End Function

    Public Function ReadTextAt4080Len4() As String
        Return NameOf(ReadTextAt4080Len4)
    End Function

    Public Function ReadTextAt40964Len92() As String
        Return NameOf(ReadTextAt40964Len92)
    End Function

    Public Function ReadTextAt41166Len18() As String
        Return NameOf(ReadTextAt41166Len18)
    End Function

    Public Function ReadTextAt41172Len12() As String
        Return NameOf(ReadTextAt41172Len12)
    End Function

    Public Function ReadTextAt41194Len4() As String
        Return NameOf(ReadTextAt41194Len4)
    End Function

    Public Function ReadTextAt41202Len14() As String
        Return NameOf(ReadTextAt41202Len14)
    End Function

    Public Function ReadTextAt41408Len10() As String
        Return NameOf(ReadTextAt41408Len10)
    End Function

    Public Function ReadTextAt41418Len6() As String
        Return NameOf(ReadTextAt41418Len6)
    End Function

    Public Function ReadTextAt41446Len12() As String
        Return NameOf(ReadTextAt41446Len12)
    End Function

    Public Function ReadTextAt4158Len12() As String
        Return NameOf(ReadTextAt4158Len12)
    End Function

    Public Function ReadTextAt41686Len6() As String
        Return NameOf(ReadTextAt41686Len6)
    End Function

    Public Function ReadTextAt42018Len46() As String
        Return NameOf(ReadTextAt42018Len46)
    End Function

    Public Function ReadTextAt42388Len20() As String
        Return NameOf(ReadTextAt42388Len20)
    End Function

    Public Function ReadTextAt42388Len38() As String
        Return NameOf(ReadTextAt42388Len38)
    End Function

    Public Function ReadTextAt4244Len14() As String
        Return NameOf(ReadTextAt4244Len14)
    End Function

    Public Function ReadTextAt43072Len12() As String
        Return NameOf(ReadTextAt43072Len12)
    End Function

    Public Function ReadTextAt43208Len18() As String
        Return NameOf(ReadTextAt43208Len18)
    End Function

    Public Function ReadTextAt43226Len20() As String
        Return NameOf(ReadTextAt43226Len20)
    End Function

    Public Function ReadTextAt43298Len30() As String
        Return NameOf(ReadTextAt43298Len30)
    End Function

    Public Function ReadTextAt432Len18() As String
        Return NameOf(ReadTextAt432Len18)
    End Function

    Public Function ReadTextAt43540Len40() As String
        Return NameOf(ReadTextAt43540Len40)
    End Function

    Public Function ReadTextAt43668Len22() As String
        Return NameOf(ReadTextAt43668Len22)
    End Function

    Public Function ReadTextAt43690Len94() As String
        Return NameOf(ReadTextAt43690Len94)
    End Function

    Public Function ReadTextAt43812Len28() As String
        Return NameOf(ReadTextAt43812Len28)
    End Function

    Public Function ReadTextAt44498Len16() As String
        Return NameOf(ReadTextAt44498Len16)
    End Function

    Public Function ReadTextAt44514Len34() As String
        Return NameOf(ReadTextAt44514Len34)
    End Function

    Public Function ReadTextAt44624Len12() As String
        Return NameOf(ReadTextAt44624Len12)
    End Function

    Public Function ReadTextAt44636Len34() As String
        Return NameOf(ReadTextAt44636Len34)
    End Function

    Public Function ReadTextAt44740Len22() As String
        Return NameOf(ReadTextAt44740Len22)
    End Function

    Public Function ReadTextAt44762Len16() As String
        Return NameOf(ReadTextAt44762Len16)
    End Function

    Public Function ReadTextAt44834Len200() As String
        Return NameOf(ReadTextAt44834Len200)
    End Function

    Public Function ReadTextAt45066Len16() As String
        Return NameOf(ReadTextAt45066Len16)
    End Function

    Public Function ReadTextAt4512Len28() As String
        Return NameOf(ReadTextAt4512Len28)
    End Function

    Public Function ReadTextAt45274Len18() As String
        Return NameOf(ReadTextAt45274Len18)
    End Function

    Public Function ReadTextAt45358Len36() As String
        Return NameOf(ReadTextAt45358Len36)
    End Function

    Public Function ReadTextAt45370Len24() As String
        Return NameOf(ReadTextAt45370Len24)
    End Function

    Public Function ReadTextAt45394Len34() As String
        Return NameOf(ReadTextAt45394Len34)
    End Function

    Public Function ReadTextAt45766Len18() As String
        Return NameOf(ReadTextAt45766Len18)
    End Function

    Public Function ReadTextAt45894Len12() As String
        Return NameOf(ReadTextAt45894Len12)
    End Function

    Public Function ReadTextAt46168Len50() As String
        Return NameOf(ReadTextAt46168Len50)
    End Function

    Public Function ReadTextAt46462Len12() As String
        Return NameOf(ReadTextAt46462Len12)
    End Function

    Public Function ReadTextAt46522Len46() As String
        Return NameOf(ReadTextAt46522Len46)
    End Function

    Public Function ReadTextAt46594Len36() As String
        Return NameOf(ReadTextAt46594Len36)
    End Function

    Public Function ReadTextAt46630Len18() As String
        Return NameOf(ReadTextAt46630Len18)
    End Function

    Public Function ReadTextAt47004Len16() As String
        Return NameOf(ReadTextAt47004Len16)
    End Function

    Public Function ReadTextAt47118Len32() As String
        Return NameOf(ReadTextAt47118Len32)
    End Function

    Public Function ReadTextAt47152Len24() As String
        Return NameOf(ReadTextAt47152Len24)
    End Function

    Public Function ReadTextAt47274Len14() As String
        Return NameOf(ReadTextAt47274Len14)
    End Function

    Public Function ReadTextAt47288Len36() As String
        Return NameOf(ReadTextAt47288Len36)
    End Function

    Public Function ReadTextAt47328Len4() As String
        Return NameOf(ReadTextAt47328Len4)
    End Function

    Public Function ReadTextAt474Len12() As String
        Return NameOf(ReadTextAt474Len12)
    End Function

    Public Function ReadTextAt47612Len16() As String
        Return NameOf(ReadTextAt47612Len16)
    End Function

    Public Function ReadTextAt47820Len72() As String
        Return NameOf(ReadTextAt47820Len72)
    End Function

    Public Function ReadTextAt47892Len10() As String
        Return NameOf(ReadTextAt47892Len10)
    End Function

    Public Function ReadTextAt47934Len38() As String
        Return NameOf(ReadTextAt47934Len38)
    End Function

    Public Function ReadTextAt4794Len2() As String
        Return NameOf(ReadTextAt4794Len2)
    End Function

    Public Function ReadTextAt48218Len92() As String
        Return NameOf(ReadTextAt48218Len92)
    End Function

    Public Function ReadTextAt48380Len18() As String
        Return NameOf(ReadTextAt48380Len18)
    End Function

    Public Function ReadTextAt48698Len24() As String
        Return NameOf(ReadTextAt48698Len24)
    End Function

    Public Function ReadTextAt48830Len28() As String
        Return NameOf(ReadTextAt48830Len28)
    End Function

    Public Function ReadTextAt49116Len18() As String
        Return NameOf(ReadTextAt49116Len18)
    End Function

    Public Function ReadTextAt49168Len20() As String
        Return NameOf(ReadTextAt49168Len20)
    End Function

    Public Function ReadTextAt49188Len40() As String
        Return NameOf(ReadTextAt49188Len40)
    End Function

    Public Function ReadTextAt49252Len22() As String
        Return NameOf(ReadTextAt49252Len22)
    End Function

    Public Function ReadTextAt49728Len78() As String
        Return NameOf(ReadTextAt49728Len78)
    End Function

    Public Function ReadTextAt4980Len10() As String
        Return NameOf(ReadTextAt4980Len10)
    End Function

    Public Function ReadTextAt4980Len2() As String
        Return NameOf(ReadTextAt4980Len2)
    End Function

    Public Function ReadTextAt49846Len288() As String
        Return NameOf(ReadTextAt49846Len288)
    End Function

    Public Function ReadTextAt4Len2() As String
        Return NameOf(ReadTextAt4Len2)
    End Function

    Public Function ReadTextAt50134Len26() As String
        Return NameOf(ReadTextAt50134Len26)
    End Function

    Public Function ReadTextAt50510Len16() As String
        Return NameOf(ReadTextAt50510Len16)
    End Function

    Public Function ReadTextAt50610Len26() As String
        Return NameOf(ReadTextAt50610Len26)
    End Function

    Public Function ReadTextAt5074Len2() As String
        Return NameOf(ReadTextAt5074Len2)
    End Function

    Public Function ReadTextAt50910Len50() As String
        Return NameOf(ReadTextAt50910Len50)
    End Function

    Public Function ReadTextAt50960Len36() As String
        Return NameOf(ReadTextAt50960Len36)
    End Function

    Public Function ReadTextAt51040Len22() As String
        Return NameOf(ReadTextAt51040Len22)
    End Function

    Public Function ReadTextAt51544Len22() As String
        Return NameOf(ReadTextAt51544Len22)
    End Function

    Public Function ReadTextAt51566Len30() As String
        Return NameOf(ReadTextAt51566Len30)
    End Function

    Public Function ReadTextAt51596Len102() As String
        Return NameOf(ReadTextAt51596Len102)
    End Function

    Public Function ReadTextAt51792Len14() As String
        Return NameOf(ReadTextAt51792Len14)
    End Function

    Public Function ReadTextAt51852Len276() As String
        Return NameOf(ReadTextAt51852Len276)
    End Function

    Public Function ReadTextAt52292Len12() As String
        Return NameOf(ReadTextAt52292Len12)
    End Function

    Public Function ReadTextAt52444Len22() As String
        Return NameOf(ReadTextAt52444Len22)
    End Function

    Public Function ReadTextAt52492Len6() As String
        Return NameOf(ReadTextAt52492Len6)
    End Function

    Public Function ReadTextAt52556Len36() As String
        Return NameOf(ReadTextAt52556Len36)
    End Function

    Public Function ReadTextAt52592Len10() As String
        Return NameOf(ReadTextAt52592Len10)
    End Function

    Public Function ReadTextAt52774Len62() As String
        Return NameOf(ReadTextAt52774Len62)
    End Function

    Public Function ReadTextAt52870Len26() As String
        Return NameOf(ReadTextAt52870Len26)
    End Function

    Public Function ReadTextAt53248Len68() As String
        Return NameOf(ReadTextAt53248Len68)
    End Function

    Public Function ReadTextAt53366Len24() As String
        Return NameOf(ReadTextAt53366Len24)
    End Function

    Public Function ReadTextAt54098Len20() As String
        Return NameOf(ReadTextAt54098Len20)
    End Function

    Public Function ReadTextAt54468Len20() As String
        Return NameOf(ReadTextAt54468Len20)
    End Function

    Public Function ReadTextAt54488Len98() As String
        Return NameOf(ReadTextAt54488Len98)
    End Function

    Public Function ReadTextAt54586Len20() As String
        Return NameOf(ReadTextAt54586Len20)
    End Function

    Public Function ReadTextAt54606Len76() As String
        Return NameOf(ReadTextAt54606Len76)
    End Function

    Public Function ReadTextAt54924Len24() As String
        Return NameOf(ReadTextAt54924Len24)
    End Function

    Public Function ReadTextAt54996Len20() As String
        Return NameOf(ReadTextAt54996Len20)
    End Function

    Public Function ReadTextAt55038Len32() As String
        Return NameOf(ReadTextAt55038Len32)
    End Function

    Public Function ReadTextAt55094Len14() As String
        Return NameOf(ReadTextAt55094Len14)
    End Function

    Public Function ReadTextAt55260Len116() As String
        Return NameOf(ReadTextAt55260Len116)
    End Function

    Public Function ReadTextAt55398Len44() As String
        Return NameOf(ReadTextAt55398Len44)
    End Function

    Public Function ReadTextAt55446Len112() As String
        Return NameOf(ReadTextAt55446Len112)
    End Function

    Public Function ReadTextAt55760Len12() As String
        Return NameOf(ReadTextAt55760Len12)
    End Function

    Public Function ReadTextAt55772Len22() As String
        Return NameOf(ReadTextAt55772Len22)
    End Function

    Public Function ReadTextAt55946Len48() As String
        Return NameOf(ReadTextAt55946Len48)
    End Function

    Public Function ReadTextAt56064Len12() As String
        Return NameOf(ReadTextAt56064Len12)
    End Function

    Public Function ReadTextAt5626Len6() As String
        Return NameOf(ReadTextAt5626Len6)
    End Function

    Public Function ReadTextAt56354Len18() As String
        Return NameOf(ReadTextAt56354Len18)
    End Function

    Public Function ReadTextAt56372Len18() As String
        Return NameOf(ReadTextAt56372Len18)
    End Function

    Public Function ReadTextAt56424Len48() As String
        Return NameOf(ReadTextAt56424Len48)
    End Function

    Public Function ReadTextAt5678Len10() As String
        Return NameOf(ReadTextAt5678Len10)
    End Function

    Public Function ReadTextAt5680Len8() As String
        Return NameOf(ReadTextAt5680Len8)
    End Function

    Public Function ReadTextAt56840Len30() As String
        Return NameOf(ReadTextAt56840Len30)
    End Function

    Public Function ReadTextAt56870Len50() As String
        Return NameOf(ReadTextAt56870Len50)
    End Function

    Public Function ReadTextAt5688Len28() As String
        Return NameOf(ReadTextAt5688Len28)
    End Function

    Public Function ReadTextAt56920Len20() As String
        Return NameOf(ReadTextAt56920Len20)
    End Function

    Public Function ReadTextAt56940Len200() As String
        Return NameOf(ReadTextAt56940Len200)
    End Function

    Public Function ReadTextAt570Len2() As String
        Return NameOf(ReadTextAt570Len2)
    End Function

    Public Function ReadTextAt57328Len114() As String
        Return NameOf(ReadTextAt57328Len114)
    End Function

    Public Function ReadTextAt57534Len38() As String
        Return NameOf(ReadTextAt57534Len38)
    End Function

    Public Function ReadTextAt57694Len40() As String
        Return NameOf(ReadTextAt57694Len40)
    End Function

    Public Function ReadTextAt57734Len20() As String
        Return NameOf(ReadTextAt57734Len20)
    End Function

    Public Function ReadTextAt57866Len10() As String
        Return NameOf(ReadTextAt57866Len10)
    End Function

    Public Function ReadTextAt58416Len66() As String
        Return NameOf(ReadTextAt58416Len66)
    End Function

    Public Function ReadTextAt58710Len40() As String
        Return NameOf(ReadTextAt58710Len40)
    End Function

    Public Function ReadTextAt59174Len18() As String
        Return NameOf(ReadTextAt59174Len18)
    End Function

    Public Function ReadTextAt59490Len52() As String
        Return NameOf(ReadTextAt59490Len52)
    End Function

    Public Function ReadTextAt59586Len36() As String
        Return NameOf(ReadTextAt59586Len36)
    End Function

    Public Function ReadTextAt59916Len14() As String
        Return NameOf(ReadTextAt59916Len14)
    End Function

    Public Function ReadTextAt59930Len82() As String
        Return NameOf(ReadTextAt59930Len82)
    End Function

    Public Function ReadTextAt6000Len18() As String
        Return NameOf(ReadTextAt6000Len18)
    End Function

    Public Function ReadTextAt60064Len110() As String
        Return NameOf(ReadTextAt60064Len110)
    End Function

    Public Function ReadTextAt60174Len18() As String
        Return NameOf(ReadTextAt60174Len18)
    End Function

    Public Function ReadTextAt60228Len24() As String
        Return NameOf(ReadTextAt60228Len24)
    End Function

    Public Function ReadTextAt60372Len14() As String
        Return NameOf(ReadTextAt60372Len14)
    End Function

    Public Function ReadTextAt60406Len10() As String
        Return NameOf(ReadTextAt60406Len10)
    End Function

    Public Function ReadTextAt60450Len42() As String
        Return NameOf(ReadTextAt60450Len42)
    End Function

    Public Function ReadTextAt6050Len6() As String
        Return NameOf(ReadTextAt6050Len6)
    End Function

    Public Function ReadTextAt6082Len12() As String
        Return NameOf(ReadTextAt6082Len12)
    End Function

    Public Function ReadTextAt61548Len46() As String
        Return NameOf(ReadTextAt61548Len46)
    End Function

    Public Function ReadTextAt61630Len68() As String
        Return NameOf(ReadTextAt61630Len68)
    End Function

    Public Function ReadTextAt6170Len28() As String
        Return NameOf(ReadTextAt6170Len28)
    End Function

    Public Function ReadTextAt61820Len18() As String
        Return NameOf(ReadTextAt61820Len18)
    End Function

    Public Function ReadTextAt61838Len54() As String
        Return NameOf(ReadTextAt61838Len54)
    End Function

    Public Function ReadTextAt62080Len12() As String
        Return NameOf(ReadTextAt62080Len12)
    End Function

    Public Function ReadTextAt62092Len8() As String
        Return NameOf(ReadTextAt62092Len8)
    End Function

    Public Function ReadTextAt62142Len4() As String
        Return NameOf(ReadTextAt62142Len4)
    End Function

    Public Function ReadTextAt62480Len16() As String
        Return NameOf(ReadTextAt62480Len16)
    End Function

    Public Function ReadTextAt62516Len48() As String
        Return NameOf(ReadTextAt62516Len48)
    End Function

    Public Function ReadTextAt62612Len40() As String
        Return NameOf(ReadTextAt62612Len40)
    End Function

    Public Function ReadTextAt62808Len108() As String
        Return NameOf(ReadTextAt62808Len108)
    End Function

    Public Function ReadTextAt6284Len10() As String
        Return NameOf(ReadTextAt6284Len10)
    End Function

    Public Function ReadTextAt62916Len10() As String
        Return NameOf(ReadTextAt62916Len10)
    End Function

    Public Function ReadTextAt62972Len30() As String
        Return NameOf(ReadTextAt62972Len30)
    End Function

    Public Function ReadTextAt62Len2() As String
        Return NameOf(ReadTextAt62Len2)
    End Function

    Public Function ReadTextAt62Len20() As String
        Return NameOf(ReadTextAt62Len20)
    End Function

    Public Function ReadTextAt62Len38() As String
        Return NameOf(ReadTextAt62Len38)
    End Function

    Public Function ReadTextAt63192Len10() As String
        Return NameOf(ReadTextAt63192Len10)
    End Function

    Public Function ReadTextAt63392Len30() As String
        Return NameOf(ReadTextAt63392Len30)
    End Function

    Public Function ReadTextAt63572Len254() As String
        Return NameOf(ReadTextAt63572Len254)
    End Function

    Public Function ReadTextAt63886Len46() As String
        Return NameOf(ReadTextAt63886Len46)
    End Function

    Public Function ReadTextAt64044Len46() As String
        Return NameOf(ReadTextAt64044Len46)
    End Function

    Public Function ReadTextAt64090Len34() As String
        Return NameOf(ReadTextAt64090Len34)
    End Function

    Public Function ReadTextAt64348Len26() As String
        Return NameOf(ReadTextAt64348Len26)
    End Function

    Public Function ReadTextAt64374Len12() As String
        Return NameOf(ReadTextAt64374Len12)
    End Function

    Public Function ReadTextAt64634Len90() As String
        Return NameOf(ReadTextAt64634Len90)
    End Function

    Public Function ReadTextAt64724Len30() As String
        Return NameOf(ReadTextAt64724Len30)
    End Function

    Public Function ReadTextAt64890Len26() As String
        Return NameOf(ReadTextAt64890Len26)
    End Function

    Public Function ReadTextAt65068Len90() As String
        Return NameOf(ReadTextAt65068Len90)
    End Function

    Public Function ReadTextAt65264Len18() As String
        Return NameOf(ReadTextAt65264Len18)
    End Function

    Public Function ReadTextAt65458Len68() As String
        Return NameOf(ReadTextAt65458Len68)
    End Function

    Public Function ReadTextAt65526Len26() As String
        Return NameOf(ReadTextAt65526Len26)
    End Function

    Public Function ReadTextAt65686Len30() As String
        Return NameOf(ReadTextAt65686Len30)
    End Function

    Public Function ReadTextAt65716Len34() As String
        Return NameOf(ReadTextAt65716Len34)
    End Function

    Public Function ReadTextAt66160Len28() As String
        Return NameOf(ReadTextAt66160Len28)
    End Function

    Public Function ReadTextAt66196Len24() As String
        Return NameOf(ReadTextAt66196Len24)
    End Function

    Public Function ReadTextAt66220Len34() As String
        Return NameOf(ReadTextAt66220Len34)
    End Function

    Public Function ReadTextAt66220Len36() As String
        Return NameOf(ReadTextAt66220Len36)
    End Function

    Public Function ReadTextAt66428Len32() As String
        Return NameOf(ReadTextAt66428Len32)
    End Function

    Public Function ReadTextAt66460Len36() As String
        Return NameOf(ReadTextAt66460Len36)
    End Function

    Public Function ReadTextAt66552Len24() As String
        Return NameOf(ReadTextAt66552Len24)
    End Function

    Public Function ReadTextAt67132Len26() As String
        Return NameOf(ReadTextAt67132Len26)
    End Function

    Public Function ReadTextAt67276Len44() As String
        Return NameOf(ReadTextAt67276Len44)
    End Function

    Public Function ReadTextAt6808Len28() As String
        Return NameOf(ReadTextAt6808Len28)
    End Function

    Public Function ReadTextAt68364Len42() As String
        Return NameOf(ReadTextAt68364Len42)
    End Function

    Public Function ReadTextAt6836Len18() As String
        Return NameOf(ReadTextAt6836Len18)
    End Function

    Public Function ReadTextAt68772Len46() As String
        Return NameOf(ReadTextAt68772Len46)
    End Function

    Public Function ReadTextAt68818Len68() As String
        Return NameOf(ReadTextAt68818Len68)
    End Function

    Public Function ReadTextAt68972Len42() As String
        Return NameOf(ReadTextAt68972Len42)
    End Function

    Public Function ReadTextAt702Len18() As String
        Return NameOf(ReadTextAt702Len18)
    End Function

    Public Function ReadTextAt702Len24() As String
        Return NameOf(ReadTextAt702Len24)
    End Function

    Public Function ReadTextAt70470Len68() As String
        Return NameOf(ReadTextAt70470Len68)
    End Function

    Public Function ReadTextAt70538Len246() As String
        Return NameOf(ReadTextAt70538Len246)
    End Function

    Public Function ReadTextAt71164Len20() As String
        Return NameOf(ReadTextAt71164Len20)
    End Function

    Public Function ReadTextAt71240Len44() As String
        Return NameOf(ReadTextAt71240Len44)
    End Function

    Public Function ReadTextAt7150Len12() As String
        Return NameOf(ReadTextAt7150Len12)
    End Function

    Public Function ReadTextAt71614Len28() As String
        Return NameOf(ReadTextAt71614Len28)
    End Function

    Public Function ReadTextAt71822Len28() As String
        Return NameOf(ReadTextAt71822Len28)
    End Function

    Public Function ReadTextAt72052Len18() As String
        Return NameOf(ReadTextAt72052Len18)
    End Function

    Public Function ReadTextAt72070Len20() As String
        Return NameOf(ReadTextAt72070Len20)
    End Function

    Public Function ReadTextAt72302Len8() As String
        Return NameOf(ReadTextAt72302Len8)
    End Function

    Public Function ReadTextAt72380Len18() As String
        Return NameOf(ReadTextAt72380Len18)
    End Function

    Public Function ReadTextAt724Len2() As String
        Return NameOf(ReadTextAt724Len2)
    End Function

    Public Function ReadTextAt72636Len72() As String
        Return NameOf(ReadTextAt72636Len72)
    End Function

    Public Function ReadTextAt72776Len8() As String
        Return NameOf(ReadTextAt72776Len8)
    End Function

    Public Function ReadTextAt73046Len42() As String
        Return NameOf(ReadTextAt73046Len42)
    End Function

    Public Function ReadTextAt73126Len14() As String
        Return NameOf(ReadTextAt73126Len14)
    End Function

    Public Function ReadTextAt73354Len34() As String
        Return NameOf(ReadTextAt73354Len34)
    End Function

    Public Function ReadTextAt73356Len18() As String
        Return NameOf(ReadTextAt73356Len18)
    End Function

    Public Function ReadTextAt73548Len40() As String
        Return NameOf(ReadTextAt73548Len40)
    End Function

    Public Function ReadTextAt73860Len20() As String
        Return NameOf(ReadTextAt73860Len20)
    End Function

    Public Function ReadTextAt7440Len18() As String
        Return NameOf(ReadTextAt7440Len18)
    End Function

    Public Function ReadTextAt74584Len16() As String
        Return NameOf(ReadTextAt74584Len16)
    End Function

    Public Function ReadTextAt74946Len26() As String
        Return NameOf(ReadTextAt74946Len26)
    End Function

    Public Function ReadTextAt74972Len14() As String
        Return NameOf(ReadTextAt74972Len14)
    End Function

    Public Function ReadTextAt74978Len8() As String
        Return NameOf(ReadTextAt74978Len8)
    End Function

    Public Function ReadTextAt74986Len42() As String
        Return NameOf(ReadTextAt74986Len42)
    End Function

    Public Function ReadTextAt74Len2() As String
        Return NameOf(ReadTextAt74Len2)
    End Function

    Public Function ReadTextAt75268Len24() As String
        Return NameOf(ReadTextAt75268Len24)
    End Function

    Public Function ReadTextAt75292Len14() As String
        Return NameOf(ReadTextAt75292Len14)
    End Function

    Public Function ReadTextAt75332Len42() As String
        Return NameOf(ReadTextAt75332Len42)
    End Function

    Public Function ReadTextAt75374Len86() As String
        Return NameOf(ReadTextAt75374Len86)
    End Function

    Public Function ReadTextAt75586Len16() As String
        Return NameOf(ReadTextAt75586Len16)
    End Function

    Public Function ReadTextAt75656Len24() As String
        Return NameOf(ReadTextAt75656Len24)
    End Function

    Public Function ReadTextAt75742Len16() As String
        Return NameOf(ReadTextAt75742Len16)
    End Function

    Public Function ReadTextAt76674Len30() As String
        Return NameOf(ReadTextAt76674Len30)
    End Function

    Public Function ReadTextAt76718Len48() As String
        Return NameOf(ReadTextAt76718Len48)
    End Function

    Public Function ReadTextAt76766Len106() As String
        Return NameOf(ReadTextAt76766Len106)
    End Function

    Public Function ReadTextAt77026Len2() As String
        Return NameOf(ReadTextAt77026Len2)
    End Function

    Public Function ReadTextAt7708Len12() As String
        Return NameOf(ReadTextAt7708Len12)
    End Function

    Public Function ReadTextAt77118Len60() As String
        Return NameOf(ReadTextAt77118Len60)
    End Function

    Public Function ReadTextAt772Len8() As String
        Return NameOf(ReadTextAt772Len8)
    End Function

    Public Function ReadTextAt77490Len82() As String
        Return NameOf(ReadTextAt77490Len82)
    End Function

    Public Function ReadTextAt77572Len22() As String
        Return NameOf(ReadTextAt77572Len22)
    End Function

    Public Function ReadTextAt78004Len44() As String
        Return NameOf(ReadTextAt78004Len44)
    End Function

    Public Function ReadTextAt78102Len16() As String
        Return NameOf(ReadTextAt78102Len16)
    End Function

    Public Function ReadTextAt78332Len16() As String
        Return NameOf(ReadTextAt78332Len16)
    End Function

    Public Function ReadTextAt78472Len82() As String
        Return NameOf(ReadTextAt78472Len82)
    End Function

    Public Function ReadTextAt784Len2() As String
        Return NameOf(ReadTextAt784Len2)
    End Function

    Public Function ReadTextAt78592Len26() As String
        Return NameOf(ReadTextAt78592Len26)
    End Function

    Public Function ReadTextAt78788Len20() As String
        Return NameOf(ReadTextAt78788Len20)
    End Function

    Public Function ReadTextAt78812Len62() As String
        Return NameOf(ReadTextAt78812Len62)
    End Function

    Public Function ReadTextAt78Len2() As String
        Return NameOf(ReadTextAt78Len2)
    End Function

    Public Function ReadTextAt79002Len38() As String
        Return NameOf(ReadTextAt79002Len38)
    End Function

    Public Function ReadTextAt79086Len6() As String
        Return NameOf(ReadTextAt79086Len6)
    End Function

    Public Function ReadTextAt79092Len8() As String
        Return NameOf(ReadTextAt79092Len8)
    End Function

    Public Function ReadTextAt79318Len8() As String
        Return NameOf(ReadTextAt79318Len8)
    End Function

    Public Function ReadTextAt79444Len68() As String
        Return NameOf(ReadTextAt79444Len68)
    End Function

    Public Function ReadTextAt7948Len14() As String
        Return NameOf(ReadTextAt7948Len14)
    End Function

    Public Function ReadTextAt79560Len8() As String
        Return NameOf(ReadTextAt79560Len8)
    End Function

    Public Function ReadTextAt79568Len22() As String
        Return NameOf(ReadTextAt79568Len22)
    End Function

    Public Function ReadTextAt79906Len22() As String
        Return NameOf(ReadTextAt79906Len22)
    End Function

    Public Function ReadTextAt8030Len34() As String
        Return NameOf(ReadTextAt8030Len34)
    End Function

    Public Function ReadTextAt80458Len44() As String
        Return NameOf(ReadTextAt80458Len44)
    End Function

    Public Function ReadTextAt8052Len10() As String
        Return NameOf(ReadTextAt8052Len10)
    End Function

    Public Function ReadTextAt8052Len12() As String
        Return NameOf(ReadTextAt8052Len12)
    End Function

    Public Function ReadTextAt80554Len12() As String
        Return NameOf(ReadTextAt80554Len12)
    End Function

    Public Function ReadTextAt8076Len22() As String
        Return NameOf(ReadTextAt8076Len22)
    End Function

    Public Function ReadTextAt80900Len38() As String
        Return NameOf(ReadTextAt80900Len38)
    End Function

    Public Function ReadTextAt80Len2() As String
        Return NameOf(ReadTextAt80Len2)
    End Function

    Public Function ReadTextAt810Len4() As String
        Return NameOf(ReadTextAt810Len4)
    End Function

    Public Function ReadTextAt81122Len14() As String
        Return NameOf(ReadTextAt81122Len14)
    End Function

    Public Function ReadTextAt81136Len64() As String
        Return NameOf(ReadTextAt81136Len64)
    End Function

    Public Function ReadTextAt8140Len20() As String
        Return NameOf(ReadTextAt8140Len20)
    End Function

    Public Function ReadTextAt81444Len36() As String
        Return NameOf(ReadTextAt81444Len36)
    End Function

    Public Function ReadTextAt81480Len78() As String
        Return NameOf(ReadTextAt81480Len78)
    End Function

    Public Function ReadTextAt81582Len34() As String
        Return NameOf(ReadTextAt81582Len34)
    End Function

    Public Function ReadTextAt82106Len50() As String
        Return NameOf(ReadTextAt82106Len50)
    End Function

    Public Function ReadTextAt82156Len118() As String
        Return NameOf(ReadTextAt82156Len118)
    End Function

    Public Function ReadTextAt82692Len54() As String
        Return NameOf(ReadTextAt82692Len54)
    End Function

    Public Function ReadTextAt82924Len62() As String
        Return NameOf(ReadTextAt82924Len62)
    End Function

    Public Function ReadTextAt82Len2() As String
        Return NameOf(ReadTextAt82Len2)
    End Function

    Public Function ReadTextAt83156Len14() As String
        Return NameOf(ReadTextAt83156Len14)
    End Function

    Public Function ReadTextAt83186Len16() As String
        Return NameOf(ReadTextAt83186Len16)
    End Function

    Public Function ReadTextAt83420Len68() As String
        Return NameOf(ReadTextAt83420Len68)
    End Function

    Public Function ReadTextAt83488Len30() As String
        Return NameOf(ReadTextAt83488Len30)
    End Function

    Public Function ReadTextAt83518Len52() As String
        Return NameOf(ReadTextAt83518Len52)
    End Function

    Public Function ReadTextAt83616Len34() As String
        Return NameOf(ReadTextAt83616Len34)
    End Function

    Public Function ReadTextAt8400Len50() As String
        Return NameOf(ReadTextAt8400Len50)
    End Function

    Public Function ReadTextAt84162Len18() As String
        Return NameOf(ReadTextAt84162Len18)
    End Function

    Public Function ReadTextAt8464Len12() As String
        Return NameOf(ReadTextAt8464Len12)
    End Function

    Public Function ReadTextAt8464Len6() As String
        Return NameOf(ReadTextAt8464Len6)
    End Function

    Public Function ReadTextAt8464Len8() As String
        Return NameOf(ReadTextAt8464Len8)
    End Function

    Public Function ReadTextAt84686Len30() As String
        Return NameOf(ReadTextAt84686Len30)
    End Function

    Public Function ReadTextAt84716Len28() As String
        Return NameOf(ReadTextAt84716Len28)
    End Function

    Public Function ReadTextAt85270Len12() As String
        Return NameOf(ReadTextAt85270Len12)
    End Function

    Public Function ReadTextAt85506Len12() As String
        Return NameOf(ReadTextAt85506Len12)
    End Function

    Public Function ReadTextAt85808Len10() As String
        Return NameOf(ReadTextAt85808Len10)
    End Function

    Public Function ReadTextAt85818Len38() As String
        Return NameOf(ReadTextAt85818Len38)
    End Function

    Public Function ReadTextAt86062Len16() As String
        Return NameOf(ReadTextAt86062Len16)
    End Function

    Public Function ReadTextAt86416Len24() As String
        Return NameOf(ReadTextAt86416Len24)
    End Function

    Public Function ReadTextAt8642Len50() As String
        Return NameOf(ReadTextAt8642Len50)
    End Function

    Public Function ReadTextAt86440Len18() As String
        Return NameOf(ReadTextAt86440Len18)
    End Function

    Public Function ReadTextAt86784Len44() As String
        Return NameOf(ReadTextAt86784Len44)
    End Function

    Public Function ReadTextAt87316Len18() As String
        Return NameOf(ReadTextAt87316Len18)
    End Function

    Public Function ReadTextAt87358Len12() As String
        Return NameOf(ReadTextAt87358Len12)
    End Function

    Public Function ReadTextAt87620Len46() As String
        Return NameOf(ReadTextAt87620Len46)
    End Function

    Public Function ReadTextAt87666Len10() As String
        Return NameOf(ReadTextAt87666Len10)
    End Function

    Public Function ReadTextAt88062Len14() As String
        Return NameOf(ReadTextAt88062Len14)
    End Function

    Public Function ReadTextAt88076Len20() As String
        Return NameOf(ReadTextAt88076Len20)
    End Function

    Public Function ReadTextAt8814Len20() As String
        Return NameOf(ReadTextAt8814Len20)
    End Function

    Public Function ReadTextAt88204Len40() As String
        Return NameOf(ReadTextAt88204Len40)
    End Function

    Public Function ReadTextAt88432Len134() As String
        Return NameOf(ReadTextAt88432Len134)
    End Function

    Public Function ReadTextAt88864Len28() As String
        Return NameOf(ReadTextAt88864Len28)
    End Function

    Public Function ReadTextAt8888Len52() As String
        Return NameOf(ReadTextAt8888Len52)
    End Function

    Public Function ReadTextAt8888Len74() As String
        Return NameOf(ReadTextAt8888Len74)
    End Function

    Public Function ReadTextAt8888Len78() As String
        Return NameOf(ReadTextAt8888Len78)
    End Function

    Public Function ReadTextAt89080Len22() As String
        Return NameOf(ReadTextAt89080Len22)
    End Function

    Public Function ReadTextAt8Len2() As String
        Return NameOf(ReadTextAt8Len2)
    End Function

    Public Function ReadTextAt90Len2() As String
        Return NameOf(ReadTextAt90Len2)
    End Function

    Public Function ReadTextAt936Len2() As String
        Return NameOf(ReadTextAt936Len2)
    End Function

    Public Function ReadTextAt9540Len104() As String
        Return NameOf(ReadTextAt9540Len104)
    End Function

    Public Function ReadTextAt9540Len20() As String
        Return NameOf(ReadTextAt9540Len20)
    End Function

    Public Function ReadTextAt9720Len108() As String
        Return NameOf(ReadTextAt9720Len108)
    End Function

    Public Function ReadTextAt9972Len30() As String
        Return NameOf(ReadTextAt9972Len30)
    End Function

    Public Function ReadTextAt9972Len32() As String
        Return NameOf(ReadTextAt9972Len32)
    End Function

    Public Function ReadTextAt998Len22() As String
        Return NameOf(ReadTextAt998Len22)
    End Function

    ''' <summary>
    ''' The StringAt family has no Decode or Read prefix, but its members also return their own
    ''' names, such as "StringAt11244Len112". No two families share a full name, so results from
    ''' different families cannot collide.
    ''' </summary>
    Public Function StringAt11244Len112() As String
        Return NameOf(StringAt11244Len112)
    End Function

    Public Function StringAt17796Len28() As String
        Return NameOf(StringAt17796Len28)
    End Function

    Public Function StringAt18130Len8() As String
        Return NameOf(StringAt18130Len8)
    End Function

    Public Function StringAt18378Len30() As String
        Return NameOf(StringAt18378Len30)
    End Function

    Public Function StringAt25300Len50() As String
        Return NameOf(StringAt25300Len50)
    End Function

    Public Function StringAt27650Len66() As String
        Return NameOf(StringAt27650Len66)
    End Function

    Public Function StringAt31056Len38() As String
        Return NameOf(StringAt31056Len38)
    End Function

    Public Function StringAt3126Len14() As String
        Return NameOf(StringAt3126Len14)
    End Function

    Public Function StringAt32770Len18() As String
        Return NameOf(StringAt32770Len18)
    End Function

    Public Function StringAt36468Len14() As String
        Return NameOf(StringAt36468Len14)
    End Function

    Public Function StringAt38754Len26() As String
        Return NameOf(StringAt38754Len26)
    End Function

    Public Function StringAt40248Len16() As String
        Return NameOf(StringAt40248Len16)
    End Function

    Public Function StringAt42334Len22() As String
        Return NameOf(StringAt42334Len22)
    End Function

    Public Function StringAt43168Len40() As String
        Return NameOf(StringAt43168Len40)
    End Function

    Public Function StringAt43362Len16() As String
        Return NameOf(StringAt43362Len16)
    End Function

    Public Function StringAt43642Len24() As String
        Return NameOf(StringAt43642Len24)
    End Function

    Public Function StringAt45476Len2() As String
        Return NameOf(StringAt45476Len2)
    End Function

    Public Function StringAt48698Len10() As String
        Return NameOf(StringAt48698Len10)
    End Function

    Public Function StringAt49054Len16() As String
        Return NameOf(StringAt49054Len16)
    End Function

    Public Function StringAt49156Len12() As String
        Return NameOf(StringAt49156Len12)
    End Function

    Public Function StringAt57442Len28() As String
        Return NameOf(StringAt57442Len28)
    End Function

    Public Function StringAt58482Len20() As String
        Return NameOf(StringAt58482Len20)
    End Function

    Public Function StringAt59542Len12() As String
        Return NameOf(StringAt59542Len12)
    End Function

    Public Function StringAt6854Len8() As String
        Return NameOf(StringAt6854Len8)
    End Function

    Public Function StringAt7272Len18() As String
        Return NameOf(StringAt7272Len18)
    End Function

    Public Function StringAt73606Len66() As String
        Return NameOf(StringAt73606Len66)
    End Function

    Public Function StringAt7428Len12() As String
        Return NameOf(StringAt7428Len12)
    End Function

    Public Function StringAt75074Len10() As String
        Return NameOf(StringAt75074Len10)
    End Function

    Public Function StringAt8280Len26() As String
        Return NameOf(StringAt8280Len26)
    End Function

    Public Function StringAt83374Len46() As String
        Return NameOf(StringAt83374Len46)
    End Function

    Public Function StringAt83694Len468() As String
        Return NameOf(StringAt83694Len468)
    End Function

    Public Function StringAt85318Len50() As String
        Return NameOf(StringAt85318Len50)
    End Function

    Public Function StringAt85894Len20() As String
        Return NameOf(StringAt85894Len20)
    End Function

    Public Function StringAt86650Len22() As String
        Return NameOf(StringAt86650Len22)
    End Function

    ''' <summary>
    ''' Last member of the module. Each member shown returns only the constant text of its own name
    ''' and reads no other state, so call order and call count never change any result.
    ''' </summary>
    Public Function StringAt87136Len22() As String
        Return NameOf(StringAt87136Len22)
    End Function

End Module
End Namespace
