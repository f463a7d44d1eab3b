Marker of a precompiled page: the page's class is in bin/App.dll, found through bin/storeopeningstockentry.aspx.compiled.
