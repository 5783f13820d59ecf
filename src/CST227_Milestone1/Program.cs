namespace CST227_Milestone1
{
    class Program
    {
        //Sets up a board of 10 by 10 and plays it
        static void Main(string[] args)
        {
            MinesweeperGame game = new MinesweeperGame(10);
            game.initializeGameBoard();
            game.activateRandomCells();
            game.setLiveNeighbors();
            game.displayGameBoard();
            ((IPlayable)game).playGame();
        }
    }
}
