''' <summary>
''' Builds a help window whose text is a tree of topics, one leaf per line. On load it sizes the
''' form to the primary screen, fills fourteen string arrays that each hold the lines of one help
''' topic, and then appends every line as a child node under a topic node of the tvHelp tree. Each
''' topic node is found by key. The lookup starts at the top-level nodes (Introduction, Grid View,
''' Menus, Notes) and chains down through the menu subtrees. The arrays must be filled before the
''' loops that read them run.
''' </summary>
Public Class gtmHelp

    ''' <summary>
    ''' Each of these fourteen arrays holds the lines of one help topic. They are assigned only in
    ''' gtmHelp_Load. Each element later becomes one child node of the matching topic in tvHelp, in
    ''' array order.
    ''' </summary>
    Dim m_strIntro() As String
    Dim m_strGrid() As String
    ''' <summary>
    ''' Lines for the File menu topic, which the load code places two levels deep under MenusNode
    ''' then FileNode.
    ''' </summary>
    Dim m_strFile() As String
    Dim m_strDupe() As String
    ''' <summary>
    ''' Repeats both lines of m_strDupe word for word and adds a third, so the clockwise-duplicate
    ''' topic shows its own copy rather than pointing at the other topic.
    ''' </summary>
    Dim m_strCWDupe() As String
    Dim m_strEquiv() As String
    Dim m_strUnfair() As String
    Dim m_strSeq() As String
    Dim m_strRand() As String
    ''' <summary>
    ''' Placed four levels deep, under MenusNode, ToolsNode, OptionsNode, then AlwaysRemoveNode, as
    ''' are the two arrays that follow.
    ''' </summary>
    Dim m_strAlwaysRemove() As String
    Dim m_strTrackWidth() As String
    Dim m_strTolerance() As String
    Dim m_strLaneCalc() As String
    ''' <summary>
    ''' The longest topic, at twenty-one lines including three empty strings that show as blank
    ''' spacer nodes.
    ''' </summary>
    Dim m_strNotes() As String

    ''' <summary>
    ''' Works in three steps: size the window, assign every array, then fill the tree. The order
    ''' matters because For Each over an array field that is still Nothing throws. So any new topic
    ''' must be assigned above its loop.
    ''' </summary>
    Private Sub gtmHelp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Screen.Bounds is the full primary display, including the taskbar area, unlike
        ' WorkingArea. Only the size is set here, not the location, so the window may reach past
        ' the visible desktop.
        Me.Width = My.Computer.Screen.Bounds.Width
        Me.Height = My.Computer.Screen.Bounds.Height

        ' Each quoted literal joined by the " _" continuation is one array element, so it becomes
        ' one node. A sentence that wraps across two literals is split over two consecutive nodes.
        ' The empty string becomes a blank node that separates paragraphs. These twelve elements
        ' give twelve child nodes under IntroductionNode.
        m_strIntro = New String() {"If you have lost a section of race track, lost your instructions, combined different sets, or just become bored with the few tracks you have,", _
                "then you know how difficult it can be to come up with some new track designs.", _
                "This program will mathematically find countless thousands of tracks within seconds and allow you to view them.", _
                "In fact, as an example, the sample race set with just 15 sections", _
                "(Six 90 degree curves, four 45 degree curves, three 15 inch straight, one 9 inch straight, and one 6 inch straight section)", _
                "will have about 60,000 different tracks!", _
                "", _
                "If you enter a radius (only allowed if the angle is not zero), then the outer edge length will be computed for you.", _
                "If you enter a length remember that for curves you must measure the outer edge length.", _
                "Most race track sets give the radius either in the instructions or on the bottom of the track.", _
                "It should be noted though, this radius is to the outer edge in most cases. This program assumes that and calculates the outer edge length accordingly.", _
                "(The radius really should be to the center of the track, but I wasn't there when they made the decision.)"}

        ' Fourteen elements, with one blank. The limits described here, such as single-letter
        ' names and counts from 1 to 999, are display text only; nothing in this class checks
        ' them.
        m_strGrid = New String() {"In the 'Grid View' the section name can only be a single letter of the alphabet and each letter can only be used once.", _
                                    "It really doesn't matter what you name the sections, since this name is only used when viewing the instructions ('Recipe') on how to assemble the track.", _
                                    "The number of sections are restricted to integers from 1 to 999. The angle can be any positive decimal number up to 999,", _
                                    "but anything more than 360 is questionable (unless you had some sort of spiral section).", _
                                    "If the angle is zero, then you won't be able to enter a value for radius since this is technically infinity. If the angle is non-zero,", _
                                    "then when you enter a value for radius, the section length will be computed for you. If you enter a value for the section length, then", _
                                    "the radius will be computed.", _
                                    "The disabled menus will be enabled when there are no empty cells in the grid (except the bottom unused row),", _
                                    "and there are at least two sections of track.", _
                                    "In this grid and the Lane Calculator, you can select and delete whole rows by clicking the", _
                                    "far left cell and pressing the delete key. Additionally, in the Lane Calculator you can sort the columns by clicking the top of the column.", _
                                    "", _
                                    " If you do not see all of these columns on your screen, please send me a bug report", _
                                    "and tell me which operating system and screen resolution you are using."}

        m_strFile = New String() {"The 'Click Once' technology used to install this program makes the destinations folder's path rather unfriendly;", _
                                  "consequently, it is probably best to just let the program worry about your 'Saved Tracks' folder.", _
                                  "If you use 'Open' before you save any tracks, you will be placed in the program's folder. If you navigate to one of the other nearby folders,", _
                                  "you will find some sample tracks to try out."}

        m_strDupe = New String() {"If you haven't checked the 'Always Remove Duplicates' option under 'Tools->Options', then after you have located", _
                                                    "some tracks you may want to click this option."}

        m_strCWDupe = New String() {"If you haven't checked the 'Always Remove Duplicates' option under 'Tools->Options', then after you have located", _
                                                  "some tracks you may want to click this option.", _
                                                 "This options searches for possible tracks that are identical if constructed exactly backwards."}

        m_strEquiv = New String() {"This option searches the solutions for tracks that are mathematically essentially the same within a given tolerance", _
                                               "It can take awhile if you have many solutions and because of this it is not utilized in the 'Always Remove Duplicates' option.", _
                                               "However, it might be a good opportunity to get some coffee, etc. (It is worth it though)"}

        m_strUnfair = New String() {"Use this to remove any tracks where the different lanes would have different lengths", _
                                                "so that one car would not have an unfair advantage over the other."}

        m_strSeq = New String() {"This is a mathematically exhaustive search. It will find ALL possible closed loops (tracks), but depending on you computer memory", _
                                                 "it may not be possible to complete. After it analyzes the combinations, it should let you know if it can do it and", _
                                                 "how seconds, minutes, hours, years, centuries, or millenia it will take."}

        m_strRand = New String() {"Probably the preferred way to search. It will find tracks pretty fast and since it is random they will probably be interesting."}

        ' The two menu paths named in the text are plain strings. Nothing links them to the tree
        ' nodes, so renaming a menu does not update this help.
        m_strAlwaysRemove = New String() {"If this is checked, then during 'Sequential' or 'Random' searches duplicates and clockwise duplicates will be removed.", _
                                                           "This will add to the time for searching, so you might try unchecking this to get more tracks sooner.", _
                                                           "You can always remove them after you are done searching by choosing 'Edit->Remove Duplicates' and", _
                                                           "then 'Edit->Remove Clockwise Duplicates'."}

        m_strTrackWidth = New String() {"This needs to be the actual track width measured in the same units you used when you entered the lengths or radii.", _
                "It is restricted to positive decimals less than the average length of your track sections."}

        m_strTolerance = New String() {"This is how close you think the end section has to get to the beginning section to complete the loop.", _
                                                   "The program assumes a small tolerance (one sixth of the width), but my experience has shown that", _
                                                   "in track with more sections there is more 'play', and you can get away with a larger tolerance.", _
                                                   "The program will show, quite accurately, how far off you will be and", _
                                                   "you can decide if you want to force the fit or not."}

        m_strLaneCalc = New String() {"This menu is only available when viewing solutions. It is defaulted to 'Auto Calculate' the lane positions", _
                                                  "by subdividing the width of the track into even parts.", _
                                                  "If you uncheck this option (under the Lane Position menu), then once your lane numbers and positions are entered,", _
                                                  "the lane lengths and start positions will be computed.", _
                                                  "These are relative to the shortest lane which would start at the zero mark and", _
                                                  "the others would be ahead of the start line by the numbers in the start postition column.", _
                                                  "The units of measure are assumed to be the same units you used when entering your track information."}

        ' The "1." to "4." numbering is typed into the strings themselves. The tree does not
        ' number nodes, so inserting a step means renumbering the later strings by hand.
        m_strNotes = New String() {"It is very important that if you don't know the radius of a curve, and you choose to measure the length of the section,", _
                                                   "that you measure the length of the outer edge.", _
                                                   "The width, which this program initially sets to 3 (let's say inches), must be changed if it is not 3.", _
                                                   "", _
                                                   "When searching, this program finds a curved section and uses it as the start piece for every track.", _
                                                   "This reduces the searching by one section (which can be significant) and it doesn't change the outcomes", _
                                                   "because that section must appear somewhere in the track anyway.", _
                                                   "You can reposition a track by doing a left-click and drag while viewing.", _
                                                   "", _
                                                   "The program will search fastest if:", _
                                                   "1. Graphics are toggled off.", _
                                                   "2. The Title Bar is toggled off.", _
                                                   "3. The 'Always Remove Duplicates' option is unchecked.", _
                                                   "4. The program is minimized.", _
                                                   "The program automatically toggles both the graphics and title bar off when it is minimized.", _
                                                   "", _
                                                   "By the way, if you are using the random search and notice that it predicts a fantastically large", _
                                                   "number of tracks, you might think, 'Well if there are so many, why doesn't it find one?!'", _
                                                   "The reason is, the number of total ways to piece the sections together is larger by many orders of magnitude.", _
                                                   "For example: The sample track of 15 sections has about 60,000 layouts, but the total ways to connect one", _
                                                   "section to another is about 6.5 billion. This makes the chances of finding a track about 1 in 100,000."}

        ' Nodes("IntroductionNode") looks up a node by key in the top-level collection only,
        ' without searching descendants. That is why deeper topics below chain one lookup per
        ' level. If no node has the key, the indexer returns Nothing and the following .Nodes call
        ' throws a NullReferenceException. Add with a string creates a node with that text and
        ' appends it, so any children already present stay ahead of these lines.
        For Each lin As String In m_strIntro
            tvHelp.Nodes("IntroductionNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strGrid
            tvHelp.Nodes("GridViewNode").Nodes.Add(lin)
        Next

        ' A two-level chain, MenusNode then FileNode. Each key must exist at its level, since a
        ' lookup failing at either step stops the whole load.
        For Each lin As String In m_strFile
            tvHelp.Nodes("MenusNode").Nodes("FileNode").Nodes.Add(lin)
        Next

        ' The four Edit topics that follow share the same MenusNode to EditNode path and differ
        ' only in the last key. They appear in the tree in the order of the designer's nodes, not
        ' the order of these loops.
        For Each lin As String In m_strDupe
            tvHelp.Nodes("MenusNode").Nodes("EditNode").Nodes("RemoveDuplicatesNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strCWDupe
            tvHelp.Nodes("MenusNode").Nodes("EditNode").Nodes("RemoveCWDuplicatesNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strEquiv
            tvHelp.Nodes("MenusNode").Nodes("EditNode").Nodes("RemoveEquivalentTracksNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strUnfair
            tvHelp.Nodes("MenusNode").Nodes("EditNode").Nodes("RemoveUnfairTracksNode").Nodes.Add(lin)
        Next

        ' The Sequential and Random topics both hang off ToolsNode, one level above the Options
        ' children that come next.
        For Each lin As String In m_strSeq
            tvHelp.Nodes("MenusNode").Nodes("ToolsNode").Nodes("SequentialNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strRand
            tvHelp.Nodes("MenusNode").Nodes("ToolsNode").Nodes("RandomNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strAlwaysRemove
            ' A four-level chain. Renaming the key of OptionsNode breaks this loop and the two
            ' after it together.
            tvHelp.Nodes("MenusNode").Nodes("ToolsNode").Nodes("OptionsNode").Nodes("AlwaysRemoveNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strTrackWidth
            tvHelp.Nodes("MenusNode").Nodes("ToolsNode").Nodes("OptionsNode").Nodes("TrackWidthNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strTolerance
            tvHelp.Nodes("MenusNode").Nodes("ToolsNode").Nodes("OptionsNode").Nodes("ToleranceNode").Nodes.Add(lin)
        Next

        For Each lin As String In m_strLaneCalc
            ' LaneCalcNode sits directly under MenusNode rather than under ToolsNode, so its chain
            ' is only two keys long.
            tvHelp.Nodes("MenusNode").Nodes("LaneCalcNode").Nodes.Add(lin)
        Next

        ' The last loop. Loop order does not move topics relative to each other, because each loop
        ' adds only under its own node; within a topic, lines keep their array order.
        For Each lin As String In m_strNotes
            tvHelp.Nodes("NotesNode").Nodes.Add(lin)
        Next

    End Sub
End Class
