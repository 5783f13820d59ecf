namespace CST227_Milestone1
{
    /// <summary>
    /// One square of the board: where it stands, whether it holds a mine (Live), how many mines
    /// touch it (9 for a mine itself), and whether the player has uncovered it.
    /// </summary>
    class GameCell
    {
        public int Row { get; set; }
        public int Column { get; set; }
        public bool Live { get; set; }
        public int LiveNeighbors { get; set; }
        public bool Visited { get; set; }
    }
}
