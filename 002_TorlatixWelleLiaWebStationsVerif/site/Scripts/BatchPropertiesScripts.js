// The batch properties dialog: the tab strip and the buttons come from the page; nothing more is needed here.
