''' <summary>
''' Values are implicit by order, so inserting a member renumbers all later ones, Special included.
''' </summary>
Public Enum eSubFonts 'Font3
    CP437 'Western Europe DOS
    CP737 'Greek (after ANSI-1986)
    CP850 'Western Europe Multilingual
    CP851 'Greek (Before ANSI-1986)
    CP852 'Eastern Europe
    CP853
    CP855 'Russian Multilingual
    CP857 'Turkish
    CP860 'Portuguese
    CP861 'Iceland
    CP862 'Hebrew
    CP863 'Canadian Multilingual
    CP864 'Arabic
    CP865 'Nordic
    CP866 'Russian
    CP869 'Greek (After ANSI-1986)
    '883/853/881/880 = Russian
    CP880
    CP881
    CP882
    CP883
    CP884
    CP885

    Special
End Enum
