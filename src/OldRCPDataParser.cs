using RCP.Properties;
using System;
using System.Collections.Generic;
using System.Linq;

namespace RCP
{
    /// <summary>
    /// Klasa z funckjami wczytującymi dane ze starego RCP. 
    /// </summary>
    public class OldRCPDataParser
    {
        private FileControl filecontrol;

        public OldRCPDataParser()
        {
            this.filecontrol = new FileControl();
        }

        /// <summary>
        /// Метод, позволяющий выбрать старый файл в формате .txt, и спарсит его.
        /// </summary>
        /// <param name="tokens">Список всех токенов файла</param>
        /// <param name="workers">Список всех работников файла</param>
        public void ParseOldRCPData(out List<Token> tokens, out List<Worker> workers)
        {
            string filepath; 
            //выбираем файл и добываем
            if (filecontrol.ChooseTextFile(out filepath))
            {
                //начинаем парсить
                var lines = filecontrol.ReadLinesFromFile(filepath);
                ParseWorkersAndTokens(out tokens, out workers, lines);
            }
            else
            {
                tokens = new List<Token>();
                workers = new List<Worker>();
            }
        }

        /// <summary>
        /// Парсит строки файла на токены и работников
        /// </summary>
        /// <param name="tokens">Вывод токенов</param>
        /// <param name="workers">Вывод работников</param>
        /// <param name="lines">Всё строки файла</param>
        private void ParseWorkersAndTokens(out List<Token> tokens, out List<Worker> workers, List<string> lines)
        {
            tokens = new List<Token>();
            workers = new List<Worker>();
            foreach (string line in lines)
            {
                if (line == null || line.Trim() == "")
                    continue;
                try
                {   //делим на подстроки
                    
                    string[] splittedline = line.Split(';');
                    // Lines with any other number of fields throw, are caught below, and are
                    // skipped, so one bad line does not stop the import.
                    if (splittedline.Length == 3)
                    {
                        string worksurname = splittedline[1];
                        string workname = splittedline[2].Replace("$", "");

                        //токен парсится
                        Worker newworker = new Worker(workname, worksurname, new List<Token>(), 0, "", "", "", "", 0 , false);

                        Token newtoken = new Token(splittedline[0], 0, "");
                        //сравниваем объекты, чтобы при была ссылочная целостность
                        //первый работник из NetRCP идёт в любом случае
                        int counter = workers.Where(item => item.Equals(newworker)).Count();

                        if (counter != 0) //если такой есть
                        {
                            //выцепляем индекс 
                            int index = workers.IndexOf(newworker);
                            newtoken.worker = workers[index];   //под этим индексом существует его таймтрекер объект
                        }
                        else   //в любом другом случае добавляем нового
                        {
                            newtoken.worker = newworker;    //ставлю новый объект (один и тот же)
                            workers.Add(newworker); //добавляю в возвращаемый список рабочих
                        }
                        tokens.Add(newtoken);  
                    }
                    else
                    {
                        throw new ArgumentException("Niewłaściwy format linni pliku" + line,"line");
                    }
                }
                catch (ArgumentException ex) //odwołanie przez d0 Worker(params);
                {
                    // The constructor of ExceptionControl is relied on to handle the error. The
                    // instance itself is not used afterwards.
                    ExceptionControl exc = new ExceptionControl(ex, "Nie udało się sparsować linii pliku", false);
                }
            }
            
        }

    }
}
