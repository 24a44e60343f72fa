/*
 * Builds one page of service buttons in Panel_Service from the distinct Service values in
 * Personnels, and handles clicks on them. A page opens with either a back arrow or an all-workers
 * button. Services then fill 200-pixel slots while room remains, and a forward arrow closes the
 * row once they no longer fit. Each arrow stores the next start index in its Tag, and Pos_Service
 * carries that index between rebuilds. Picking a service highlights it, stores its name in
 * Select_Service and fills Panel_Personnel through Aff_Bouton_Personnel.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace BelbeFen
{
    public partial class FrmMain : Form
    {
        private void Aff_Bouton_Service()
        {
            int Y;
            int I;

            while (Panel_Service.Controls.Count > 0) Panel_Service.Controls[0].Dispose();
            // Disposing each child above also removes it from Controls, so the loop drains the
            // panel.
            Panel_Service.Controls.Clear();

            while (Panel_Personnel.Controls.Count > 0) Panel_Personnel.Controls[0].Dispose();
            Panel_Personnel.Controls.Clear();
            // Set to the text "-1" on every rebuild; the personnel panel stays empty until a
            // service is clicked.
            Select_Service = (-1).ToString();

            Y = 0;
            I = 0;

            int Reste;

            // largeur bouton 200
            Reste = 0;

            // The number of 200-pixel columns left after keeping 50 pixels for an arrow; a
            // 1050-pixel panel gives 5. It is used only for the back step.
            int Nb_Col_Service = (int)Conversion.Int((Panel_Service.Width - 50) / 200d);

            // Affiche le bouton [-]
            if (Pos_Service > 0)
            {
                // The back button's Tag is the start index one page-width earlier, which the arrow
                // handler then stores as Pos_Service.
                var MyBut = new Button
                {
                    Top = 0,
                    Width = 50,
                    Height = 80,
                    Left = 0,
                    Tag = Pos_Service - Nb_Col_Service,
                    FlatStyle = FlatStyle.Flat,
                    BackColor = ModVariable.ColorPointageNoWork,
                    ForeColor = Color.Black,
                    Image = ImageList_Button_Next.Images[1]
                };

                Panel_Service.Controls.Add(MyBut);
                MyBut.Click += Bouttons_Service_PlusMoins;

                // decale à droite pour affichage des services
                Reste = 56;
            }
            else
            {
                // Ajoute le bouton Tout le personnel
                var Autre = new BService();
                Autre.Font = new Font("Segoe UI Light", 10f);
                Autre.BackColor = ModVariable.ColorPointageNoWork;
                // On the first page the all-workers button takes slot 0, and Y moves on, so
                // services start at 200 pixels.
                Autre.Left = checked(Y * 200 + Reste);
                Autre.Top = 0;
                Autre.Width = 194;
                Autre.Height = 74;
                Autre.Texte = ModLang.Lang.AllWoker;
                Autre.Visible = true;
                Autre.Region = ModShape.RoundedRegion(Autre.Size, 10, ModShape.Corner.None);
                Panel_Service.Controls.Add(Autre);
                Autre.Click += new EventHandler(Bouttons_Service_Click);
                Y += 1;
            }

            string Sql;
            // Returns one row per distinct Service, in ascending order. An empty service still
            // forms a row; it is skipped below but counted in I.
            Sql = "Select Service from Personnels Group By Service ORDER BY Service ASC";
            using (var MyConnection = new System.Data.SQLite.SQLiteConnection())
            {
                MyConnection.ConnectionString = "Data Source=" + ModVariable.DataDB;
                MyConnection.Open();
                using (var myCmd = new System.Data.SQLite.SQLiteCommand(Sql, MyConnection))
                {
                    using (var MyReader = myCmd.ExecuteReader())
                    {
                        while (MyReader.Read())
                        {
                            // Rows before Pos_Service are read but skipped, so the page starts at
                            // the Pos_Service-th distinct service.
                            if (MyReader.HasRows && I >= Pos_Service)
                            {
                                if (MyReader["Service"].ToString() != string.Empty)
                                {
                                    var Bouton = new BService();
                                    Bouton.Font = new Font("Segoe UI Light", 10f);
                                    Bouton.BackColor = ModVariable.ColorPointageNoWork;
                                    // A button is placed only if the following slot plus a
                                    // 50-pixel arrow still fits. With a 1050-pixel panel and Reste
                                    // 0, Y = 3 gives 850 and is placed; Y = 4 gives 1050, which
                                    // fails, so the forward arrow takes slot 4.
                                    if (checked((Y + 1) * 200 + 50 + Reste) < Panel_Service.Width)
                                    {
                                        // Bouton normal
                                        Bouton.Left = checked(Y * 200 + Reste);
                                        Bouton.Top = 0;
                                        Bouton.Width = 194;
                                        Bouton.Height = 74;
                                        Bouton.Texte = MyReader["Service"].ToString();
                                        Bouton.Visible = true;
                                        Bouton.Region = ModShape.RoundedRegion(Bouton.Size, 10, ModShape.Corner.None);
                                        Panel_Service.Controls.Add(Bouton);
                                        Bouton.Click += new EventHandler(Bouttons_Service_Click);
                                    }
                                    else
                                    {
                                        // Affiche le bouton [+]
                                        var MyBut = new Button
                                        {
                                            Top = 0,
                                            Width = 50,
                                            Height = 80,
                                            Left = checked(Y * 200 + Reste),
                                            BackColor = ModVariable.ColorPointageNoWork,
                                            ForeColor = Color.Black,
                                            FlatStyle = FlatStyle.Flat,
                                            Image = ImageList_Button_Next.Images[0],
                                            Tag = I
                                        };

                                        // The forward arrow's Tag is this row's index I, so the
                                        // next page begins with the service that did not fit. The
                                        // break stops reading further rows.
                                        Panel_Service.Controls.Add(MyBut);
                                        MyBut.Click += Bouttons_Service_PlusMoins;
                                        break;
                                    }

                                    Bouton = null;
                                    Y += 1;
                                }
                            }

                            I += 1;
                        }
                    }
                }
            }

            Panel_Service.Refresh();

            BarcodeSet();
        }

        private void Bouttons_Service_Click(object sender, EventArgs e)
        {
            BService but;

            while (Panel_Personnel.Controls.Count > 0) Panel_Personnel.Controls[0].Dispose();
            Panel_Personnel.Controls.Clear();
            Select_Service = string.Empty;
            // Every control in Panel_Service, arrows included, returns to the unselected colours
            // before the clicked one is highlighted.
            for (int I = 0, loopTo = Panel_Service.Controls.Count - 1; I <= loopTo; I += 1)
            {
                Panel_Service.Controls[I].BackColor = ModVariable.ColorPointageNoWork;
                Panel_Service.Controls[I].ForeColor = Color.Black;
            }

            // The cast assumes the sender is a BService; the arrow buttons use the other handler.
            but = (BService)sender;
            but.BackColor = ModVariable.ColorButSelect;
            but.ForeColor = Color.Black;
            Select_Service = but.Texte;
            // The all-workers button is recognised by its localized text, and it becomes an empty
            // Select_Service for Aff_Bouton_Personnel. A service whose name equals that text is
            // treated the same way.
            if (string.CompareOrdinal(Select_Service, ModLang.Lang.AllWoker) == 0)
            {
                Select_Service = string.Empty;
            }

            Aff_Bouton_Personnel(Select_Service);
            BarcodeSet();
        }

        private void Bouttons_Service_PlusMoins(object sender, EventArgs e)
        {
            var but = (Button)sender;
            // Conversion.Val reads the boxed Tag value, and the rounded result becomes the new
            // page start before the rebuild.
            Pos_Service = (int)Math.Round(Conversion.Val(but.Tag));
            Aff_Bouton_Service();
            BarcodeSet();
        }
    }
}
